' Wraps the ProductSelection table in shared routines that build parameterized INSERT, UPDATE and
' SELECT statements and run them through SqlClient. Insert, InsertManualKeys and each Update
' variant come in three connection forms. One opens and closes its own connection from
' Connection.PcsConnectionString, one runs on a connection the caller supplies, and one also
' enlists in the caller's transaction. Every UPDATE finds its row by the pair
' fldProductSelectionIndex and fldProductSelectionCode. Row-based overloads read values from a
' clsDrProductSelection through the field-name constants, and GetDataRow returns such a row. Any
' failure other than a thread abort is rethrown as an ApplicationException whose message starts
' with the class name and Insert, Update or GetDataRow, with the original kept as the inner
' exception.
Partial Friend NotInheritable Class clsDbProductSelection

#Region " Field Name Constants "

    ''' <summary>
    ''' Name and SqlDbType constants come in pairs, one pair per column. The row-based overloads
    ''' look up row values through these names, but the parameter names and types in each
    ''' Parameters.Add call are written out separately, so renaming a column means editing both
    ''' places.
    ''' </summary>
    Public Const FieldNamefldProductSelectionIndex As String = "fldProductSelectionIndex"
    Public Const FieldTypefldProductSelectionIndex As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldProductSelectionCode As String = "fldProductSelectionCode"
    Public Const FieldTypefldProductSelectionCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductSelectionDescription As String = "fldProductSelectionDescription"
    Public Const FieldTypefldProductSelectionDescription As SqlDbType = SqlDbType.VarChar

#End Region

#Region " Insert "

    ''' <summary>
    ''' Inserts a new record into table "ProductSelection".
    ''' </summary>
    ''' <remarks>Values for all columns, except for incrementing columns (identity or autoincrement), must be provided.</remarks>
    Friend Shared Sub Insert(ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String, ByVal strfldProductSelectionDescription As String)

        ' The Try covers opening the connection, building the command and executing it, so
        ' connection, timeout and server errors all reach the wrapping catch below.
        Try

            ' All three columns are written, including fldProductSelectionIndex, so the caller
            ' chooses the index value. If the server rejects the row, for example on a key or
            ' constraint clash, the SqlException comes back wrapped as an ApplicationException.
            Const strSql As String = "INSERT INTO [ProductSelection] ([fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]) VALUES (@fldProductSelectionIndex, @fldProductSelectionCode, @fldProductSelectionDescription)"

            ' A new connection is opened for this one statement, and the Using disposes it even
            ' when ExecuteNonQuery throws.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' The command is a separate Using, so its parameters are released before the
                ' connection is closed.
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' The timeout is in seconds. A statement that runs longer raises a
                    ' SqlException, which the catch below wraps like any other error.
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = intfldProductSelectionIndex
                    ' VarChar parameters have no explicit size, so SqlClient takes the length from
                    ' the value. If a string argument is Nothing, the parameter counts as not
                    ' supplied and the server rejects the statement; send DBNull.Value instead to
                    ' store NULL.
                    scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = strfldProductSelectionCode
                    scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = strfldProductSelectionDescription
                    ' The affected-row count is discarded; success just means no exception was
                    ' raised.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrowing here keeps a thread abort from falling into the general catch, which
            ' would otherwise wrap it as an ApplicationException.
            Throw

        Catch ex As Exception

            ' Wrapping adds the method and table names to the message and keeps the original
            ' exception, with its SQL error details, as InnerException.
            Throw New ApplicationException("clsDbProductSelection.Insert: Error inserting record to table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same INSERT as the value overload, but reads all three values from drRow's columns
    ''' by name. A DBNull in the row is therefore sent as SQL NULL instead of being treated as a
    ''' missing parameter. Its error message uses the Insert prefix, not InsertManualKeys.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrProductSelection)

        Try

            Const strSql As String = "INSERT INTO [ProductSelection] ([fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]) VALUES (@fldProductSelectionIndex, @fldProductSelectionCode, @fldProductSelectionDescription)"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The row indexer returns Object, so the parameter takes whatever the row
                    ' holds. SqlClient converts it to Int only at execution, so a value that
                    ' cannot convert fails there and is wrapped below.
                    scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = drRow(FieldNamefldProductSelectionIndex)
                    scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionCode)
                    scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionDescription)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Insert: Error inserting record to table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open; it is neither opened nor closed
    ''' here. The command has no transaction, so if the connection has a pending local transaction
    ''' SqlClient refuses to run it; use the overload that takes stTransaction in that case.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String, ByVal strfldProductSelectionDescription As String)

        Try

            Const strSql As String = "INSERT INTO [ProductSelection] ([fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]) VALUES (@fldProductSelectionIndex, @fldProductSelectionCode, @fldProductSelectionDescription)"

            ' Only the command is disposed here. The connection stays open and remains the
            ' caller's to reuse or close.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = intfldProductSelectionIndex
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = strfldProductSelectionCode
                scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = strfldProductSelectionDescription
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Insert: Error inserting record to table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based form of the caller-connection insert. The connection must be open, and the row
    ''' supplies all three columns, including the index.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrProductSelection)

        Try

            Const strSql As String = "INSERT INTO [ProductSelection] ([fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]) VALUES (@fldProductSelectionIndex, @fldProductSelectionCode, @fldProductSelectionDescription)"

            ' As in the other caller-connection overloads, the connection is not closed when this
            ' command is disposed.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = drRow(FieldNamefldProductSelectionIndex)
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionCode)
                scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionDescription)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Insert: Error inserting record to table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The command joins stTransaction, so this insert commits or rolls back with the caller's
    ''' other work. stTransaction must belong to scConnection, or SqlClient rejects the command.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String, ByVal strfldProductSelectionDescription As String)

        Try

            Const strSql As String = "INSERT INTO [ProductSelection] ([fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]) VALUES (@fldProductSelectionIndex, @fldProductSelectionCode, @fldProductSelectionDescription)"

            ' Passing the transaction to the constructor sets the command's Transaction property,
            ' which SqlClient requires while the connection has a local transaction open.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = intfldProductSelectionIndex
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = strfldProductSelectionCode
                scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = strfldProductSelectionDescription
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Insert: Error inserting record to table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction. Nothing is committed here; the row becomes
    ''' permanent only when the caller commits stTransaction.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrProductSelection)

        Try

            Const strSql As String = "INSERT INTO [ProductSelection] ([fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]) VALUES (@fldProductSelectionIndex, @fldProductSelectionCode, @fldProductSelectionDescription)"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = drRow(FieldNamefldProductSelectionIndex)
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionCode)
                scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionDescription)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Insert: Error inserting record to table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Update "

    ''' <summary>
    ''' Updates a record in the "ProductSelection" table.
    ''' </summary>
    Friend Shared Sub Update(ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String, ByVal strfldProductSelectionDescription As String)

        Try

            ' Only the description is written, because index and code together form the WHERE key,
            ' so this overload cannot change either of them. Example: Update(3, "A", "New") sets
            ' the description to "New" on rows where the index is 3 and the code is "A".
            Const strSql As String = "UPDATE [ProductSelection] SET [fldProductSelectionDescription] = @fldProductSelectionDescription WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = intfldProductSelectionIndex
                    scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = strfldProductSelectionCode
                    scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = strfldProductSelectionDescription
                    ' The affected-row count is ignored. A key that matches no row leaves the
                    ' table unchanged and raises no error, and if several rows share the key, all
                    ' of them are updated.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Update: Error updating record in table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Both the key and the new description come from drRow. The indexer reads the row's current
    ''' values, so if the index or code were edited in the row, the WHERE clause looks for the
    ''' edited values, not the ones first loaded.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrProductSelection)

        Try

            Const strSql As String = "UPDATE [ProductSelection] SET [fldProductSelectionDescription] = @fldProductSelectionDescription WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = drRow(FieldNamefldProductSelectionIndex)
                    scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionCode)
                    scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionDescription)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Update: Error updating record in table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates any set of columns by building the SET list from the parameters' names. Each
    ''' parameter name must be "@" followed by the exact column name, because the column name is
    ''' derived from it. Index and code are still only used as the WHERE key.
    ''' </summary>
    Friend Shared Sub Update(ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        Dim strColNames As New List(Of String)

        Try

            ' Checks each parameter and builds its SET fragment in one pass, so the column order
            ' in the SQL follows the order of the arguments.
            For Each p As SqlClient.SqlParameter In aspParams
                ' The name check throws inside the Try, so the caller receives it wrapped again
                ' with the Update prefix, and the original text is kept in InnerException.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Example: a parameter named "@fldProductSelectionDescription" produces
                ' "[fldProductSelectionDescription] = @fldProductSelectionDescription". TrimStart
                ' strips every leading "@", so a name like "@@x" maps to column [x] but keeps
                ' "@@x" as its placeholder.
                strColNames.Add("[" & p.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            ' If no parameters are passed, the SET list is empty, the statement is not valid SQL,
            ' and the server's error is wrapped below.
            strSql = "UPDATE [ProductSelection] SET " & String.Join(", ", strColNames.ToArray) & " WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key parameters are added before the caller's parameters. The caller
                    ' should not also pass @fldProductSelectionIndex or @fldProductSelectionCode,
                    ' because those names are already bound here.
                    scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = intfldProductSelectionIndex
                    scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = strfldProductSelectionCode
                    ' SqlClient lets a parameter belong to only one command's collection. Pass new
                    ' SqlParameter objects on each call rather than reusing ones already attached
                    ' to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Update: Error updating record in table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Same description-only update as the self-connecting overload, but run on the caller's open
    ''' connection, which is left open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String, ByVal strfldProductSelectionDescription As String)

        Try

            Const strSql As String = "UPDATE [ProductSelection] SET [fldProductSelectionDescription] = @fldProductSelectionDescription WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = intfldProductSelectionIndex
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = strfldProductSelectionCode
                scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = strfldProductSelectionDescription
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Update: Error updating record in table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on the caller's connection. Key and description come from drRow's current
    ''' values, and the connection must be open with no pending transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrProductSelection)

        Try

            Const strSql As String = "UPDATE [ProductSelection] SET [fldProductSelectionDescription] = @fldProductSelectionDescription WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = drRow(FieldNamefldProductSelectionIndex)
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionCode)
                scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionDescription)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Update: Error updating record in table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Dynamic-column update on the caller's connection. It follows the same parameter-naming rule
    ''' and empty-list behaviour as the self-connecting ParamArray overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        Dim strColNames As New List(Of String)

        Try

            ' An invalid name aborts the call before any SQL reaches the caller's connection, so
            ' the connection's state is untouched.
            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                strColNames.Add("[" & p.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            strSql = "UPDATE [ProductSelection] SET " & String.Join(", ", strColNames.ToArray) & " WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = intfldProductSelectionIndex
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = strfldProductSelectionCode
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Update: Error updating record in table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Description-only update enlisted in stTransaction. The change becomes visible to other
    ''' sessions only after the caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String, ByVal strfldProductSelectionDescription As String)

        Try

            Const strSql As String = "UPDATE [ProductSelection] SET [fldProductSelectionDescription] = @fldProductSelectionDescription WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = intfldProductSelectionIndex
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = strfldProductSelectionCode
                scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = strfldProductSelectionDescription
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Update: Error updating record in table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based update inside the caller's transaction, keyed on the row's current index and code
    ''' values.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrProductSelection)

        Try

            Const strSql As String = "UPDATE [ProductSelection] SET [fldProductSelectionDescription] = @fldProductSelectionDescription WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = drRow(FieldNamefldProductSelectionIndex)
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionCode)
                scCommand.Parameters.Add("@fldProductSelectionDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductSelectionDescription)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Update: Error updating record in table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Dynamic-column update inside the caller's transaction. Parameters are validated and the SQL
    ''' is built before the command is created, so a bad name leaves the transaction with no new
    ''' work in it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        Dim strColNames As New List(Of String)

        Try

            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                strColNames.Add("[" & p.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            strSql = "UPDATE [ProductSelection] SET " & String.Join(", ", strColNames.ToArray) & " WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            ' The command joins stTransaction, so the dynamic update commits or rolls back with
            ' the rest of the caller's unit of work.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldProductSelectionIndex", SqlDbType.Int).Value = intfldProductSelectionIndex
                scCommand.Parameters.Add("@fldProductSelectionCode", SqlDbType.VarChar).Value = strfldProductSelectionCode
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.Update: Error updating record in table ""ProductSelection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " GetDataRow "

    ''' <summary>
    ''' Loads the ProductSelection rows into a typed table on its own connection and returns the
    ''' first one, or Nothing when the table has no rows.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrProductSelection

        Dim drData As clsDrProductSelection = Nothing

        Try

            ' The query has no WHERE or ORDER BY, so which row comes back first is decided by the
            ' server.
            Const strSql As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    Using saAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dt As New clsDtProductSelection
                            ' Fill copies the result rows into dt, matching result columns to
                            ' table columns by name.
                            saAdapter.Fill(dt)

                            ' An empty result leaves drData as Nothing, so callers must check for
                            ' Nothing before using the row.
                            If dt.Rows.Count > 0 Then
                                ' The cast requires clsDtProductSelection to create
                                ' clsDrProductSelection rows. If it does not, the
                                ' InvalidCastException is wrapped by the catch below.
                                drData = CType(dt.Rows(0), clsDrProductSelection)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductSelection.GetDataRow: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)

        End Try

        ' The return sits after the Try, so it is reached only on success; every failure path has
        ' already thrown.
        Return drData

    End Function

#End Region

End Class
