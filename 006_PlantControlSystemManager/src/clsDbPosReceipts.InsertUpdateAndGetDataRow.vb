' Reads and writes rows of the PosReceipts table. Rows are identified by ReceiptName in every
' WHERE clause, while ReceiptSortOrder and ReceiptXslt are the values that get written. Each
' operation comes in up to three connection modes: it opens its own connection from
' Connection.PcsConnectionString, it uses an open connection the caller passes in, or it uses that
' connection together with a caller-supplied transaction. Row-based overloads read their values
' from a clsDrPosReceipts through the FieldName constants, and GetDataRow fills a clsDtPosReceipts
' and hands back its first row. Every method passes ThreadAbortException through as it is and
' wraps any other failure in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosReceipts

    ''' <summary>
    ''' These names index clsDrPosReceipts rows in the row-based overloads. The SQL text and the
    ''' parameter types below are written out literally, so changing one of these constants does not
    ''' change the statements or the declared SqlDbType.
    ''' </summary>
    Public Const FieldNameReceiptName As String = "ReceiptName"
    Public Const FieldTypeReceiptName As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameReceiptSortOrder As String = "ReceiptSortOrder"
    Public Const FieldTypeReceiptSortOrder As SqlDbType = SqlDbType.Int
    Public Const FieldNameReceiptXslt As String = "ReceiptXslt"
    Public Const FieldTypeReceiptXslt As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Opens a private connection, inserts one row, and closes the connection before returning.
    ''' ReceiptName is written explicitly rather than generated, so the caller supplies the key
    ''' value.
    ''' </summary>
    Friend Shared Sub Insert(strReceiptName As String, intReceiptSortOrder As Integer, strReceiptXslt As String)

        Try

            Dim strSql As String
            ' Values travel only as parameters, never spliced into the SQL text, so quotes or
            ' markup inside the XSLT string cannot alter the statement.
            strSql = "INSERT INTO [PosReceipts] ([ReceiptName], [ReceiptSortOrder], [ReceiptXslt]) VALUES (@ReceiptName, @ReceiptSortOrder, @ReceiptXslt)"
            ' The Using block disposes the connection on every exit path, including when
            ' ExecuteNonQuery throws, so a failed insert does not leak a pooled connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Thirty seconds, counted by ADO.NET per command execution. A large XSLT body
                    ' is sent within this same limit.
                    scCommand.CommandTimeout = 30

                    ' VarChar is declared without a size, so ADO.NET infers the size from the
                    ' string value. A Nothing string is not turned into DBNull.Value here, and
                    ' ADO.NET treats a parameter whose Value is Nothing as not supplied.
                    scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
                    scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = intReceiptSortOrder
                    scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = strReceiptXslt

                    scCommand.ExecuteNonQuery()
                End Using

                ' The Using block would close the connection anyway. This call only releases it to
                ' the pool before disposal on the success path.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped so that callers and the runtime still see a
            ' ThreadAbortException rather than an ApplicationException.
            Throw
        Catch ex As Exception
            ' The wrapper message gives the table and the driver's text, and ex stays attached as
            ' InnerException so SQL error numbers remain reachable through it.
            Throw New System.ApplicationException("clsDbPosReceipts.Insert: Error inserting record to table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same insert as the scalar Insert, but the three values come from a typed row. The row's
    ''' current column values are read, so a DBNull in the row is sent as SQL NULL.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsDrPosReceipts)

        Try

            Dim strSql As String
            strSql = "INSERT INTO [PosReceipts] ([ReceiptName], [ReceiptSortOrder], [ReceiptXslt]) VALUES (@ReceiptName, @ReceiptSortOrder, @ReceiptXslt)"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The indexer returns Object. The values are converted to the declared
                    ' SqlDbType when the command runs, so a non-numeric ReceiptSortOrder fails
                    ' there and is wrapped below.
                    scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
                    scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptSortOrder)
                    scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = drRow(FieldNameReceiptXslt)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Insert: Error inserting record to table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Uses a connection the caller owns. The connection must already be open, and this method
    ''' neither opens, closes nor disposes it, which lets a caller run several statements over one
    ''' connection.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, strReceiptName As String, intReceiptSortOrder As Integer, strReceiptXslt As String)

        Try

            Dim strSql As String
            strSql = "INSERT INTO [PosReceipts] ([ReceiptName], [ReceiptSortOrder], [ReceiptXslt]) VALUES (@ReceiptName, @ReceiptSortOrder, @ReceiptXslt)"
            ' Only the command is disposed here; the connection outlives this Using block and
            ' stays with the caller.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
                scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = intReceiptSortOrder
                scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = strReceiptXslt

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Insert: Error inserting record to table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Row-driven insert over a caller-owned open connection. The connection's lifetime is handled
    ''' as in the scalar overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsDrPosReceipts)

        Try

            Dim strSql As String
            strSql = "INSERT INTO [PosReceipts] ([ReceiptName], [ReceiptSortOrder], [ReceiptXslt]) VALUES (@ReceiptName, @ReceiptSortOrder, @ReceiptXslt)"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
                scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptSortOrder)
                scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = drRow(FieldNameReceiptXslt)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Insert: Error inserting record to table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Enlists the insert in the caller's transaction. ADO.NET rejects a command on a connection
    ''' with a pending local transaction unless the command carries that transaction, so callers
    ''' already inside one must use this overload. Commit and rollback stay with the caller.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, strReceiptName As String, intReceiptSortOrder As Integer, strReceiptXslt As String)

        Try

            Dim strSql As String
            strSql = "INSERT INTO [PosReceipts] ([ReceiptName], [ReceiptSortOrder], [ReceiptXslt]) VALUES (@ReceiptName, @ReceiptSortOrder, @ReceiptXslt)"
            ' Passing stTransaction to the constructor sets Command.Transaction before execution.
            ' It must belong to scConnection.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
                scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = intReceiptSortOrder
                scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = strReceiptXslt

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Insert: Error inserting record to table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Row-driven insert inside the caller's transaction. Nothing is committed here, so a later
    ''' rollback by the caller also discards this row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrPosReceipts)

        Try

            Dim strSql As String
            strSql = "INSERT INTO [PosReceipts] ([ReceiptName], [ReceiptSortOrder], [ReceiptXslt]) VALUES (@ReceiptName, @ReceiptSortOrder, @ReceiptXslt)"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
                scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptSortOrder)
                scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = drRow(FieldNameReceiptXslt)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Insert: Error inserting record to table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites ReceiptSortOrder and ReceiptXslt on the row whose ReceiptName matches. The
    ''' affected-row count from ExecuteNonQuery is discarded, so a name with no matching row
    ''' completes without any error.
    ''' </summary>
    Friend Shared Sub Update(strReceiptName As String, intReceiptSortOrder As Integer, strReceiptXslt As String)

        Try

            Dim strSql As String
            ' ReceiptName appears only in the WHERE clause, so no update overload here can rename
            ' a receipt.
            strSql = "UPDATE [PosReceipts] SET [ReceiptSortOrder] = @ReceiptSortOrder, [ReceiptXslt] = @ReceiptXslt WHERE [ReceiptName] = @ReceiptName"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
                    scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = intReceiptSortOrder
                    scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = strReceiptXslt

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Update: Error updating record in table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Row-driven full update. The row's ReceiptName value picks the target row, and its other two
    ''' columns replace the stored values.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsDrPosReceipts)

        Try

            Dim strSql As String
            strSql = "UPDATE [PosReceipts] SET [ReceiptSortOrder] = @ReceiptSortOrder, [ReceiptXslt] = @ReceiptXslt WHERE [ReceiptName] = @ReceiptName"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' If the row's ReceiptName is DBNull, the condition becomes = NULL, which
                    ' matches nothing under standard SQL null rules, so no row changes.
                    scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
                    scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptSortOrder)
                    scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = drRow(FieldNameReceiptXslt)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Update: Error updating record in table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    Friend Shared Sub Update(strReceiptName As String, ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim strUpdates As New List(Of String)
        Dim strName As String

        Try

            ' Names are checked before any connection is opened, so a malformed name fails fast.
            ' The ApplicationException thrown here is then wrapped again by the outer Catch.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading @, so "@@X" also yields column X. The parameter
                ' keeps its full name for the placeholder.
                strName = spParam.ParameterName.TrimStart("@"c)
                strUpdates.Add("[" & strName & "] = " & spParam.ParameterName)
            Next

            ' Column names come from parameter names and are placed in the SQL text, so callers
            ' control which identifiers appear. With no parameters the SET list is empty and the
            ' server rejects the statement, which then surfaces as the wrapped
            ' ApplicationException.
            strSql = "UPDATE [PosReceipts] SET " & String.Join(", ", strUpdates.ToArray()) & " WHERE [ReceiptName] = @ReceiptName"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The key parameter is added first and the caller's parameters after it.
                    ' Passing a parameter named @ReceiptName as well would put that name in the
                    ' collection twice.
                    scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
                    ' AddRange puts the caller's SqlParameter objects into this command's
                    ' collection. ADO.NET lets a parameter belong to only one collection, so the
                    ' same instances cannot be added to a different command afterwards.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Update: Error updating record in table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Full update over a caller-owned open connection. Nothing here opens or closes it.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, strReceiptName As String, intReceiptSortOrder As Integer, strReceiptXslt As String)

        Try

            Dim strSql As String
            strSql = "UPDATE [PosReceipts] SET [ReceiptSortOrder] = @ReceiptSortOrder, [ReceiptXslt] = @ReceiptXslt WHERE [ReceiptName] = @ReceiptName"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
                scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = intReceiptSortOrder
                scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = strReceiptXslt

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Update: Error updating record in table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Row-driven full update on the caller's connection. Key and values are read from drRow as in
    ''' the self-connecting row overload.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrPosReceipts)

        Try

            Dim strSql As String
            strSql = "UPDATE [PosReceipts] SET [ReceiptSortOrder] = @ReceiptSortOrder, [ReceiptXslt] = @ReceiptXslt WHERE [ReceiptName] = @ReceiptName"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
                scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptSortOrder)
                scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = drRow(FieldNameReceiptXslt)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Update: Error updating record in table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Partial update on the caller's open connection. The SET list is built from parameter names
    ''' exactly as in the self-connecting partial update.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, strReceiptName As String, ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim strUpdates As New List(Of String)
        Dim strName As String

        Try

            ' Each name is validated before the command is created, so a bad name leaves the
            ' caller's connection unused.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strName = spParam.ParameterName.TrimStart("@"c)
                strUpdates.Add("[" & strName & "] = " & spParam.ParameterName)
            Next

            ' The same SQL shape as before: one "[col] = @col" entry per parameter, in argument
            ' order, keyed by @ReceiptName.
            strSql = "UPDATE [PosReceipts] SET " & String.Join(", ", strUpdates.ToArray()) & " WHERE [ReceiptName] = @ReceiptName"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Update: Error updating record in table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Full update enlisted in the caller's transaction, for use alongside other statements that
    ''' must commit or roll back together.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, strReceiptName As String, intReceiptSortOrder As Integer, strReceiptXslt As String)

        Try

            Dim strSql As String
            strSql = "UPDATE [PosReceipts] SET [ReceiptSortOrder] = @ReceiptSortOrder, [ReceiptXslt] = @ReceiptXslt WHERE [ReceiptName] = @ReceiptName"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
                scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = intReceiptSortOrder
                scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = strReceiptXslt

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Update: Error updating record in table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Row-driven full update inside the caller's transaction. The stored values change only when
    ''' the caller commits.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrPosReceipts)

        Try

            Dim strSql As String
            strSql = "UPDATE [PosReceipts] SET [ReceiptSortOrder] = @ReceiptSortOrder, [ReceiptXslt] = @ReceiptXslt WHERE [ReceiptName] = @ReceiptName"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
                scCommand.Parameters.Add("@ReceiptSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptSortOrder)
                scCommand.Parameters.Add("@ReceiptXslt", SqlDbType.VarChar).Value = drRow(FieldNameReceiptXslt)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Update: Error updating record in table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Partial update inside the caller's transaction. It combines the dynamic SET list with
    ''' transaction enlistment.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, strReceiptName As String, ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim strUpdates As New List(Of String)
        Dim strName As String

        Try

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strName = spParam.ParameterName.TrimStart("@"c)
                strUpdates.Add("[" & strName & "] = " & spParam.ParameterName)
            Next

            strSql = "UPDATE [PosReceipts] SET " & String.Join(", ", strUpdates.ToArray()) & " WHERE [ReceiptName] = @ReceiptName"
            ' The command is bound to both the connection and the transaction, which is required
            ' when that connection has an open local transaction.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.Update: Error updating record in table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole table with no filter and no ORDER BY. It returns the first row the server
    ''' happens to send, or Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrPosReceipts
        Dim drDataRow As clsDrPosReceipts = Nothing

        Try

            Dim strSql As String
            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Fill runs the SELECT over the already open connection and leaves that
                    ' connection open for the explicit Close below.
                    Using adAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtPosReceipts()
                            adAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' The cast depends on clsDtPosReceipts creating its rows as
                                ' clsDrPosReceipts. Any other row type throws
                                ' InvalidCastException, which is wrapped like any other failure.
                                drDataRow = CType(dtTable.Rows(0), clsDrPosReceipts)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrPosReceipts
        Dim drDataRow As clsDrPosReceipts = Nothing

        Try

            Dim strSql As String
            Dim colWheres As New List(Of String)
            Dim strName As String

            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, unlike the TrimStart used in Update,
                ' so a trailing @ is also dropped from the column name.
                strName = spParam.ParameterName.Trim("@"c)
                colWheres.Add("[" & strName & "] = " & spParam.ParameterName)
            Next
            If colWheres.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join function with " AND " as the
                ' separator. For example, two filters give "[ReceiptName] = @ReceiptName AND
                ' [ReceiptSortOrder] = @ReceiptSortOrder".
                strSql = strSql & " WHERE " & Join(colWheres.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's parameters are attached unchanged after the WHERE clause has
                    ' been built from their names, so the placeholders and the parameters always
                    ' line up.
                    scCommand.Parameters.AddRange(aspParams)

                    Using adAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtPosReceipts()
                            adAdapter.Fill(dtTable)

                            ' Only the first matching row is kept. With several matches and no
                            ' ORDER BY, which row comes first is up to the server.
                            If dtTable.Rows.Count > 0 Then
                                drDataRow = CType(dtTable.Rows(0), clsDrPosReceipts)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

        ' Nothing means no row matched. Database and cast errors never reach this line, because
        ' they are thrown as ApplicationException instead.
        Return drDataRow
    End Function

End Class
