' Writes rows to the SecurityLevelDetails table through parameterised INSERT and UPDATE
' statements, built as shared helpers that callers never instantiate. Every operation comes in
' three flavours: one opens and closes its own connection from Connection.RalbetoConnectionString,
' one runs on a connection the caller supplies, and one also enlists the caller's SqlTransaction
' so several writes can commit or roll back together. Values arrive either as three separate
' arguments or from a clsRalbetoDrSecurityLevelDetails row read by the column-name constants. Any
' failure other than a thread abort is rethrown as an ApplicationException whose message names the
' method and table and whose InnerException keeps the original error.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbSecurityLevelDetails

#Region "Database Field Members"
    ''' <summary>
    ''' Column-name constants for the table; the row-based overloads use the name constants as
    ''' indexer keys on drRow, so renaming a column means changing the constant, the SQL text and
    ''' the parameter names together.
    ''' </summary>
    Public Const FieldNameSecurityLevelID As String = "SecurityLevelID"
    ''' <summary>
    ''' Each FieldType constant pairs a column with its SqlDbType; the methods below pass
    ''' SqlDbType.Int and SqlDbType.VarChar directly rather than reading these constants.
    ''' </summary>
    Public Const FieldTypeSecurityLevelID As SqlDbType = SqlDbType.Int
    Public Const FieldNameSecurityLevelForm As String = "SecurityLevelForm"
    Public Const FieldTypeSecurityLevelForm As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameSecurityLevelFieldsEnabled As String = "SecurityLevelFieldsEnabled"
    Public Const FieldTypeSecurityLevelFieldsEnabled As SqlDbType = SqlDbType.VarChar
#End Region

#Region "Insert Methods"

    ''' <summary>
    ''' Inserts one row on a private connection, which is opened here and disposed at End Using even
    ''' when the insert throws, so the caller needs no open connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            ' Column list and parameter names match one to one; adding a column means adding it to
            ' both lists and binding one more parameter below.
            Const strSqlCommand As String = _
                "INSERT INTO [SecurityLevelDetails] ([SecurityLevelID], [SecurityLevelForm], " & _
                "[SecurityLevelFieldsEnabled]) VALUES (@SecurityLevelID, @SecurityLevelForm, " & _
                "@SecurityLevelFieldsEnabled)"

            ' The connection lives only for this one statement, so this overload cannot take part
            ' in a caller's transaction; use the transaction overload for that.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                    ' Timeout is in seconds; a statement still running after 15 seconds raises a
                    ' SqlException, which the general catch below wraps.
                    scCommand.CommandTimeout = 15

                    ' Parameters are typed explicitly, so values reach the server as int and
                    ' varchar rather than types inferred from the .NET value; a Nothing string
                    ' leaves the parameter without a value instead of sending SQL NULL, which
                    ' takes DBNull.Value.
                    scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                    scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = strSecurityLevelForm
                    scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = strSecurityLevelFieldsEnabled
                    ' The affected-row count is discarded; a constraint or duplicate-key violation
                    ' surfaces as a SqlException and is wrapped by the catch below.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not swallowed into the
            ' ApplicationException wrapper of the general catch.
            Throw
        Catch Ex As Exception
            ' Wraps every other error, keeping the original as InnerException so callers can still
            ' inspect the SqlException and its error number.
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Insert: Error inserting record to table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same insert as the three-argument version, but the values come from a row object indexed by
    ''' the column-name constants, so the row must expose all three columns under exactly those
    ''' names.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrSecurityLevelDetails)

        Try

            Const strSqlCommand As String = _
                 "INSERT INTO [SecurityLevelDetails] ([SecurityLevelID], [SecurityLevelForm], " & _
                 "[SecurityLevelFieldsEnabled]) VALUES (@SecurityLevelID, @SecurityLevelForm, " & _
                 "@SecurityLevelFieldsEnabled)"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                    scCommand.CommandTimeout = 15

                    ' Each drRow(...) lookup hands its value to the parameter as is, so whatever
                    ' the row holds for that column, including a DBNull, is what gets sent.
                    scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
                    scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelForm)
                    scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelFieldsEnabled)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Insert: Error inserting record to table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on a connection the caller owns: it must already be open, and it is neither opened nor
    ''' closed here, so the caller can issue several statements over one connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            Const strSqlCommand As String = _
                "INSERT INTO [SecurityLevelDetails] ([SecurityLevelID], [SecurityLevelForm], " & _
                "[SecurityLevelFieldsEnabled]) VALUES (@SecurityLevelID, @SecurityLevelForm, " & _
                "@SecurityLevelFieldsEnabled)"

            ' Only the command is disposed at End Using; the caller's connection stays open
            ' afterwards.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = strSecurityLevelForm
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = strSecurityLevelFieldsEnabled
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Insert: Error inserting record to table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based insert on a caller-owned, already open connection; the connection is left open and
    ''' its lifetime stays with the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrSecurityLevelDetails)

        Try

            Const strSqlCommand As String = _
                 "INSERT INTO [SecurityLevelDetails] ([SecurityLevelID], [SecurityLevelForm], " & _
                 "[SecurityLevelFieldsEnabled]) VALUES (@SecurityLevelID, @SecurityLevelForm, " & _
                 "@SecurityLevelFieldsEnabled)"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelForm)
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelFieldsEnabled)
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Insert: Error inserting record to table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transaction-aware insert: the command is enlisted in stTransaction, so the row becomes
    ''' permanent only when the caller commits, and a rollback removes it.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            Const strSqlCommand As String = _
                "INSERT INTO [SecurityLevelDetails] ([SecurityLevelID], [SecurityLevelForm], " & _
                "[SecurityLevelFieldsEnabled]) VALUES (@SecurityLevelID, @SecurityLevelForm, " & _
                "@SecurityLevelFieldsEnabled)"

            ' Passing the transaction is required when the connection has a pending local
            ' transaction; SqlClient refuses to execute a command on such a connection without it.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = strSecurityLevelForm
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = strSecurityLevelFieldsEnabled
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Insert: Error inserting record to table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based insert inside the caller's transaction; connection, commit and rollback are all
    ''' left to the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrSecurityLevelDetails)

        Try

            Const strSqlCommand As String = _
                 "INSERT INTO [SecurityLevelDetails] ([SecurityLevelID], [SecurityLevelForm], " & _
                 "[SecurityLevelFieldsEnabled]) VALUES (@SecurityLevelID, @SecurityLevelForm, " & _
                 "@SecurityLevelFieldsEnabled)"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelForm)
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelFieldsEnabled)
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Insert: Error inserting record to table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
#End Region

#Region "Update Methods"

    ''' <summary>
    ''' Updates on a private connection; SET writes only SecurityLevelFieldsEnabled, and the WHERE
    ''' clause selects rows by the three bound parameters.
    ''' </summary>
    Friend Shared Sub Update(ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            ' Because the statement result is discarded, a WHERE clause that matches no row
            ' completes without error and changes nothing.
            Const strSqlCommand As String = _
                "UPDATE [SecurityLevelDetails] SET [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled WHERE [SecurityLevelID] = @SecurityLevelID AND " & _
                "[SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                    scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = strSecurityLevelForm
                    scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = strSecurityLevelFieldsEnabled
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Update: Error updating record in table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based form of the self-connecting update; all three values for the SET and WHERE clauses
    ''' come from drRow via the column-name constants.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrSecurityLevelDetails)

        Try

            Const strSqlCommand As String = _
                "UPDATE [SecurityLevelDetails] SET [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled WHERE [SecurityLevelID] = @SecurityLevelID AND " & _
                "[SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
                    scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelForm)
                    scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelFieldsEnabled)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Update: Error updating record in table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dynamic update: each extra SqlParameter becomes one SET assignment, while the three fixed
    ''' arguments still feed the WHERE clause.
    ''' </summary>
    Friend Shared Sub Update(ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSqlCommand As String
        Dim lstSetClauses As New List(Of String)

        Try

            ' Validation runs before any connection is opened; its ApplicationException is thrown
            ' inside the Try, so it comes out wrapped a second time by the general catch with the
            ' Update prefix.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with the leading '@' removed, e.g.
                ' parameters "@A" and "@B" produce "[A] = @A" and "[B] = @B", joined below as "[A]
                ' = @A, [B] = @B".
                lstSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no extra parameters the list is empty and the text reads "SET  WHERE", which
            ' the server rejects; that error reaches the caller as the wrapped
            ' ApplicationException.
            strSqlCommand = _
                "UPDATE [SecurityLevelDetails] SET " & String.Join(", ", lstSetClauses.ToArray()) & " WHERE [SecurityLevelID] = @SecurityLevelID AND " & _
                "[SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                    scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = strSecurityLevelForm
                    scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = strSecurityLevelFieldsEnabled
                    ' The caller's parameters are added after the three fixed ones, so their names
                    ' must differ from @SecurityLevelID, @SecurityLevelForm and
                    ' @SecurityLevelFieldsEnabled, and each SqlParameter must not already belong
                    ' to another command's collection.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Update: Error updating record in table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Update on a caller-owned open connection; only the command is created and disposed here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            Const strSqlCommand As String = _
                "UPDATE [SecurityLevelDetails] SET [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled WHERE [SecurityLevelID] = @SecurityLevelID AND " & _
                "[SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = strSecurityLevelForm
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = strSecurityLevelFieldsEnabled
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Update: Error updating record in table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based update on a caller-owned connection; values are read from drRow by the column-name
    ''' constants, so the row must carry all three columns.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrSecurityLevelDetails)

        Try

            Const strSqlCommand As String = _
                "UPDATE [SecurityLevelDetails] SET [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled WHERE [SecurityLevelID] = @SecurityLevelID AND " & _
                "[SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelForm)
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelFieldsEnabled)
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Update: Error updating record in table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dynamic-SET update on the caller's connection; SET clauses are built from aspParams exactly
    ''' as in the self-connecting version, and the connection must already be open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSqlCommand As String
        Dim lstSetClauses As New List(Of String)

        Try

            ' A name without '@' stops the call before the command is built, so nothing is sent to
            ' the server for that call.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSqlCommand = _
                "UPDATE [SecurityLevelDetails] SET " & String.Join(", ", lstSetClauses.ToArray()) & " WHERE [SecurityLevelID] = @SecurityLevelID AND " & _
                "[SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = strSecurityLevelForm
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = strSecurityLevelFieldsEnabled
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Update: Error updating record in table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Update enlisted in the caller's transaction; the change stays uncommitted until the caller
    ''' commits stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            Const strSqlCommand As String = _
                "UPDATE [SecurityLevelDetails] SET [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled WHERE [SecurityLevelID] = @SecurityLevelID AND " & _
                "[SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = strSecurityLevelForm
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = strSecurityLevelFieldsEnabled
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Update: Error updating record in table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based update inside the caller's transaction, with the same column-name lookups on drRow
    ''' as the other row overloads.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrSecurityLevelDetails)

        Try

            Const strSqlCommand As String = _
                "UPDATE [SecurityLevelDetails] SET [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled WHERE [SecurityLevelID] = @SecurityLevelID AND " & _
                "[SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelForm)
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelFieldsEnabled)
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Update: Error updating record in table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dynamic-SET update inside the caller's transaction, combining the aspParams-built SET list
    ''' with transaction enlistment, so a later rollback undoes every column it changed.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSqlCommand As String
        Dim lstSetClauses As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSqlCommand = _
                "UPDATE [SecurityLevelDetails] SET " & String.Join(", ", lstSetClauses.ToArray()) & " WHERE [SecurityLevelID] = @SecurityLevelID AND " & _
                "[SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

            ' The command carries both the connection and the transaction; stTransaction must
            ' belong to scConnection, otherwise SqlClient raises an error that is wrapped by the
            ' catch below.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                scCommand.Parameters.Add("@SecurityLevelForm", SqlDbType.VarChar).Value = strSecurityLevelForm
                scCommand.Parameters.Add("@SecurityLevelFieldsEnabled", SqlDbType.VarChar).Value = strSecurityLevelFieldsEnabled
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Update: Error updating record in table ""SecurityLevelDetails"": " & Ex.Message, Ex)
        End Try
    End Sub
#End Region

End Class
