' Reads and writes the SpecialsCompany table, whose rows pair a SpecialID with a CompanyID,
' through shared methods that build parameterized SQL and run it with SqlClient. Inserts and
' updates each come in three forms: one that opens and disposes its own connection from
' Connection.RalbetoConnectionString, one that runs on a connection the caller has already opened,
' and one that also enlists in the caller's SqlTransaction so several writes commit or roll back
' together. Values arrive either as two integers or from a clsRalbetoDrSpecialsCompany row read
' through the FieldName constants. The GetDataRow functions fill a clsRalbetoDtSpecialsCompany and
' hand back its first row. Every method rethrows ThreadAbortException unchanged and wraps any
' other failure in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecialsCompany

    'Field names and types
    'SpecialID, int
    Public Const FieldNameSpecialID As String = "SpecialID"
    Public Const FieldTypeSpecialID As SqlDbType = SqlDbType.Int
    'CompanyID, int
    Public Const FieldNameCompanyID As String = "CompanyID"
    Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.Int

    ''' <summary>
    ''' Adds one special/company pairing on a short-lived connection of its own, so the insert
    ''' commits by itself and cannot join a caller's transaction; use the stTransaction overload
    ''' when it has to.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intSpecialID As Integer, _
                             ByVal intCompanyID As Integer)
        'Inserts a record to the SpecialsCompany table (see notes about the table definition in the beginning of this class)

        Try
            ' Values travel as @-parameters rather than being concatenated into the text, so the
            ' two integers never become part of the SQL itself.
            Dim strSql As String = _
                "INSERT INTO [SpecialsCompany] (" & _
                    "[SpecialID], [CompanyID]" & _
                    ") VALUES (" & _
                    "@SpecialID, @CompanyID" & _
                ")"

            ' The Using blocks dispose the command and then the connection even when Open or
            ' ExecuteNonQuery throws, so a failed insert does not leave this connection open.
            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    ' The timeout is in seconds. A statement still running after 15 s raises a
                    ' SqlException, which the general catch below wraps.
                    sqlCommand.CommandTimeout = 15

                    'Add parameters
                    sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                    ' If the database enforces a key or unique constraint on the pair, inserting
                    ' an existing pair fails at ExecuteNonQuery and reaches the caller as the
                    ' wrapped ApplicationException.
                    sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID

                    'Execute query
                    sqlCommand.ExecuteNonQuery()
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is, so an aborting thread is not reported as a data error. This clause
            ' must stay ahead of Catch ex As Exception, because the first matching Catch wins.
            Throw
        Catch ex As Exception
            ' Any other failure, from opening the connection to executing the statement, is
            ' wrapped with the method label and table name. The original exception stays reachable
            ' through InnerException.
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Insert: " & _
                    "Error inserting record to table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same statement as Insert, but both values are read from the typed row by column name, so
    ''' callers can pass a filled clsRalbetoDrSpecialsCompany instead of two integers.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrSpecialsCompany)
        'Inserts a record to the SpecialsCompany table (see notes about the table definition in the beginning of this class)

        Try
            Dim strSql As String = _
                "INSERT INTO [SpecialsCompany] (" & _
                    "[SpecialID], [CompanyID]" & _
                    ") VALUES (" & _
                    "@SpecialID, @CompanyID" & _
                ")"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    'Add parameters
                    sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
                    ' drRow.Item returns an Object. A DBNull in the row is sent as SQL NULL, and a
                    ' value that cannot convert to int fails when the command runs and is wrapped
                    ' below.
                    sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)

                    'Execute query
                    sqlCommand.ExecuteNonQuery()
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Insert: " & _
                    "Error inserting record to table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a connection owned by the caller, which must already be open; the method never opens
    ''' or closes it, so several calls can share one connection. If that connection has a pending
    ''' local transaction, SqlClient refuses a command with no transaction assigned, so use the
    ''' overload that takes stTransaction instead.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal intSpecialID As Integer, _
                             ByVal intCompanyID As Integer)
        'Inserts a record to the SpecialsCompany table with open connection (see notes about the table definition in the beginning of this class)

        Try
            Dim strSql As String = _
                "INSERT INTO [SpecialsCompany] (" & _
                    "[SpecialID], [CompanyID]" & _
                    ") VALUES (" & _
                    "@SpecialID, @CompanyID" & _
                ")"

            ' Only the command is disposed here; scConnection is still open for the caller after
            ' this Using ends.
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Insert: " & _
                    "Error inserting record to table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert on a caller-owned open connection. The row's SpecialID and CompanyID items
    ''' feed the parameters exactly as in the connection-less InsertManualKeys.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal drRow As clsRalbetoDrSpecialsCompany)
        'Inserts a record to the SpecialsCompany table with open connection (see notes about the table definition in the beginning of this class)

        Try
            Dim strSql As String = _
                "INSERT INTO [SpecialsCompany] (" & _
                    "[SpecialID], [CompanyID]" & _
                    ") VALUES (" & _
                    "@SpecialID, @CompanyID" & _
                ")"

            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Insert: " & _
                    "Error inserting record to table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the insert in stTransaction, which must belong to scConnection. The row becomes
    ''' permanent only when the caller commits, and a rollback undoes it together with the other
    ''' work in that transaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intSpecialID As Integer, _
                             ByVal intCompanyID As Integer)
        'Inserts a record to the SpecialsCompany table with open connection and pending transaction (see notes about the table definition in the beginning of this class)

        Try
            Dim strSql As String = _
                "INSERT INTO [SpecialsCompany] (" & _
                    "[SpecialID], [CompanyID]" & _
                    ") VALUES (" & _
                    "@SpecialID, @CompanyID" & _
                ")"

            ' Passing the transaction to the SqlCommand constructor is what enlists the command.
            ' Leaving it out on a connection with a pending transaction makes ExecuteNonQuery
            ' throw.
            Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This method never calls Rollback. Once the wrapped exception reaches the caller,
            ' ending the transaction is the job of whoever owns stTransaction.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Insert: " & _
                    "Error inserting record to table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction, with the same ownership rules as the
    ''' integer overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsRalbetoDrSpecialsCompany)
        'Inserts a record to the SpecialsCompany table with open connection and pending transaction (see notes about the table definition in the beginning of this class)

        Try
            Dim strSql As String = _
                "INSERT INTO [SpecialsCompany] (" & _
                    "[SpecialID], [CompanyID]" & _
                    ") VALUES (" & _
                    "@SpecialID, @CompanyID" & _
                ")"

            Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Insert: " & _
                    "Error inserting record to table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the row by both columns on its own connection. The integers serve both as the match
    ''' condition and as the assigned values.
    ''' </summary>
    Friend Shared Sub Update(ByVal intSpecialID As Integer, _
                   ByVal intCompanyID As Integer)
        'Updates the specified record in the SpecialsCompany table (see notes about the table definition in the beginning of this class)
        'with only primary key values supplied

        Try
            ' SET and WHERE share @SpecialID and @CompanyID, so a matched row is written with the
            ' values it already holds. When no row has that pair, zero rows are affected and no
            ' error is raised, because the count returned by ExecuteNonQuery is not checked.
            Dim strSql As String = _
                "UPDATE [SpecialsCompany]" & _
                " SET [SpecialID] = @SpecialID, [CompanyID] = @CompanyID" & _
                " WHERE " & _
                    "[SpecialID] = @SpecialID AND " & _
                    "[CompanyID] = @CompanyID"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    'Add parameters
                    sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                    sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID

                    'Execute query
                    sqlCommand.ExecuteNonQuery()
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Update: " & _
                    "Error updating record in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based form of the key-only Update. The pair to match comes from the row's SpecialID and
    ''' CompanyID items, so those must be set before the call.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrSpecialsCompany)
        'Updates the specified record in the SpecialsCompany table (see notes about the table definition in the beginning of this class)
        'with only primary key values supplied

        Try
            Dim strSql As String = _
                "UPDATE [SpecialsCompany]" & _
                " SET [SpecialID] = @SpecialID, [CompanyID] = @CompanyID" & _
                " WHERE " & _
                    "[SpecialID] = @SpecialID AND " & _
                    "[CompanyID] = @CompanyID"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    'Add parameters
                    sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
                    sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)

                    'Execute query
                    sqlCommand.ExecuteNonQuery()
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Update: " & _
                    "Error updating record in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SET list from the extra parameters: each parameter's name, minus its leading '@',
    ''' is treated as a column name, and the parameter itself supplies the new value. The WHERE
    ''' clause still picks the row by the two integer arguments.
    ''' </summary>
    Friend Shared Sub Update(ByVal intSpecialID As Integer, _
                   ByVal intCompanyID As Integer, _
                   ByVal ParamArray aspParams() As SqlParameter)
        'Updates the specified record in the SpecialsCompany table
        'with additional field values supplied in the parameters array (see notes about the table definition in the beginning of this class)

        Try
            Dim lstrColumnAndParamNames As New List(Of String)
            ' Names are checked before any SQL is built or connection opened, so a bad name fails
            ' early. The ApplicationException thrown here is caught by the outer handler and
            ' wrapped again with the Update label.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' Example: a parameter named @Note yields "[Note] = @Note"; TrimStart removes
                    ' only the leading '@' characters.
                    lstrColumnAndParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            ' With no extra parameters the list is empty and the text becomes "SET  WHERE ...",
            ' which the server rejects. At least one parameter is therefore needed, and the server
            ' error comes back wrapped in ApplicationException.
            Dim strSql As String = _
                "UPDATE [SpecialsCompany]" & _
                " SET " & String.Join(", ", lstrColumnAndParamNames.ToArray()) & _
                " WHERE " & _
                    "[SpecialID] = @SpecialID AND " & _
                    "[CompanyID] = @CompanyID"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    'Add parameters
                    sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                    sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                    ' The extra parameters join the two key parameters, so every @name in the
                    ' statement has a value. SqlClient rejects a SqlParameter that already belongs
                    ' to another command's collection, so callers need fresh SqlParameter
                    ' instances for each call.
                    sqlCommand.Parameters.AddRange(aspParams)

                    'Execute query
                    sqlCommand.ExecuteNonQuery()
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Update: " & _
                    "Error updating record in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key-only update on the caller's open connection; scConnection is neither opened, closed nor
    ''' disposed here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                   ByVal intSpecialID As Integer, _
                   ByVal intCompanyID As Integer)
        'Updates the specified record in the SpecialsCompany table (see notes about the table definition in the beginning of this class)
        'with only primary key values supplied and open connection

        Try
            Dim strSql As String = _
                "UPDATE [SpecialsCompany]" & _
                " SET [SpecialID] = @SpecialID, [CompanyID] = @CompanyID" & _
                " WHERE " & _
                    "[SpecialID] = @SpecialID AND " & _
                    "[CompanyID] = @CompanyID"

            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Update: " & _
                    "Error updating record in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based key-only update on the caller's open connection; the match pair comes from the
    ''' row's two items.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrSpecialsCompany)
        'Updates the specified record in the SpecialsCompany table (see notes about the table definition in the beginning of this class)
        'with only primary key values supplied and open connection

        Try
            Dim strSql As String = _
                "UPDATE [SpecialsCompany]" & _
                " SET [SpecialID] = @SpecialID, [CompanyID] = @CompanyID" & _
                " WHERE " & _
                    "[SpecialID] = @SpecialID AND " & _
                    "[CompanyID] = @CompanyID"

            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Update: " & _
                    "Error updating record in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same SET-list building and parameter checks as the connection-less ParamArray overload, run
    ''' on the caller's open connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                   ByVal intSpecialID As Integer, _
                   ByVal intCompanyID As Integer, _
                   ByVal ParamArray aspParams() As SqlParameter)
        'Updates the specified record in the SpecialsCompany table
        'with additional field values supplied in the parameters array (see notes about the table definition in the beginning of this class)
        'and open connection

        Try
            Dim lstrColumnAndParamNames As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' Two parameters @A and @B give "SET [A] = @A, [B] = @B", joined with a comma
                    ' and a space in the order they were passed.
                    lstrColumnAndParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            Dim strSql As String = _
                "UPDATE [SpecialsCompany]" & _
                " SET " & String.Join(", ", lstrColumnAndParamNames.ToArray()) & _
                " WHERE " & _
                    "[SpecialID] = @SpecialID AND " & _
                    "[CompanyID] = @CompanyID"

            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                sqlCommand.Parameters.AddRange(aspParams)

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Update: " & _
                    "Error updating record in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key-only update enlisted in the caller's transaction; committing or rolling back the change
    ''' is left to whoever owns stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                   ByVal stTransaction As SqlTransaction, _
                   ByVal intSpecialID As Integer, _
                   ByVal intCompanyID As Integer)
        'Updates the specified record in the SpecialsCompany table (see notes about the table definition in the beginning of this class)
        'with only primary key values supplied and open connection

        Try
            Dim strSql As String = _
                "UPDATE [SpecialsCompany]" & _
                " SET [SpecialID] = @SpecialID, [CompanyID] = @CompanyID" & _
                " WHERE " & _
                    "[SpecialID] = @SpecialID AND " & _
                    "[CompanyID] = @CompanyID"

            Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Update: " & _
                    "Error updating record in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based key-only update inside the caller's transaction; scConnection must be the
    ''' connection that stTransaction was started on.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                   ByVal stTransaction As SqlTransaction, _
                   ByVal drRow As clsRalbetoDrSpecialsCompany)
        'Updates the specified record in the SpecialsCompany table (see notes about the table definition in the beginning of this class)
        'with only primary key values supplied and open connection

        Try
            Dim strSql As String = _
                "UPDATE [SpecialsCompany]" & _
                " SET [SpecialID] = @SpecialID, [CompanyID] = @CompanyID" & _
                " WHERE " & _
                    "[SpecialID] = @SpecialID AND " & _
                    "[CompanyID] = @CompanyID"

            Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Update: " & _
                    "Error updating record in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ParamArray update inside the caller's transaction, so several column changes can be
    ''' committed or rolled back together with other statements.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                   ByVal stTransaction As SqlTransaction, _
                   ByVal intSpecialID As Integer, _
                   ByVal intCompanyID As Integer, _
                   ByVal ParamArray aspParams() As SqlParameter)
        'Updates the specified record in the SpecialsCompany table
        'with additional field values supplied in the parameters array (see notes about the table definition in the beginning of this class)
        'and open connection

        Try
            Dim lstrColumnAndParamNames As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                Else
                    ' As in the other ParamArray overloads, each name must start with '@'.
                    ' Otherwise the loop throws before the command exists, and the transaction is
                    ' left untouched by this call.
                    lstrColumnAndParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            Dim strSql As String = _
                "UPDATE [SpecialsCompany]" & _
                " SET " & String.Join(", ", lstrColumnAndParamNames.ToArray()) & _
                " WHERE " & _
                    "[SpecialID] = @SpecialID AND " & _
                    "[CompanyID] = @CompanyID"

            Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 15

                'Add parameters
                sqlCommand.Parameters.Add("@SpecialID", SqlDbType.Int).Value = intSpecialID
                sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                sqlCommand.Parameters.AddRange(aspParams)

                'Execute query
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Update: " & _
                    "Error updating record in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row the unfiltered table yields, or Nothing when the table is empty. The
    ''' SELECT has no ORDER BY, so which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrSpecialsCompany
        'Retrieves the record from the SpecialsCompany table and populates the data row

        Dim drSpecialsCompany As clsRalbetoDrSpecialsCompany = Nothing

        Try
            Dim strSql As String = _
                "SELECT" & _
                    " [SpecialID], [CompanyID]" & _
                " " & _
                "FROM [SpecialsCompany]"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    ' The adapter fills a typed clsRalbetoDtSpecialsCompany, so the row taken from
                    ' it can be returned as clsRalbetoDrSpecialsCompany.
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtSpecialsCompany As New clsRalbetoDtSpecialsCompany
                            sqlDataAdapter.Fill(dtSpecialsCompany)

                            ' Only row 0 is kept and later rows are dropped. With zero rows the
                            ' function returns Nothing rather than throwing, so callers must test
                            ' for Nothing.
                            If (dtSpecialsCompany.Rows.Count > 0) Then
                                drSpecialsCompany = dtSpecialsCompany.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: " & _
                    "Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try

        Return drSpecialsCompany
    End Function

    ''' <summary>
    ''' Filters with one equality clause per parameter, joined with AND. With no parameters no WHERE
    ''' is added, and it behaves like the parameterless GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecialsCompany
        'Retrieves the record from the SpecialsCompany table and populates the data row
        'with parameters values

        Dim drSpecialsCompany As clsRalbetoDrSpecialsCompany = Nothing

        Try
            Dim lstrClauses As New List(Of String)
            Dim strSql As String

            strSql = "SELECT" & _
                    " [SpecialID], [CompanyID]" & _
                    " " & _
                    "FROM [SpecialsCompany]"

            For Each spParam As SqlParameter In aspParams
                ' A name without a leading '@' throws before any connection is opened; the outer
                ' handler then wraps it with the GetDataRow label.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Trim strips '@' from both ends of the name, unlike TrimStart in the Update
                ' methods. For example, "@CompanyID" becomes "[CompanyID] = @CompanyID".
                lstrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next

            If lstrClauses.Count > 0 Then
                ' Passing @SpecialID = 3 and @CompanyID = 7 gives "... FROM [SpecialsCompany]
                ' WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID", which matches at
                ' most the rows holding that pair.
                strSql &= " WHERE " & Join(lstrClauses.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    ' Parameters are attached after the text is built, so each @name in the WHERE
                    ' clause finds its value. The one-collection rule for SqlParameter noted at
                    ' Update applies here too.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtSpecialsCompany As New clsRalbetoDtSpecialsCompany
                            sqlDataAdapter.Fill(dtSpecialsCompany)

                            If (dtSpecialsCompany.Rows.Count > 0) Then
                                drSpecialsCompany = dtSpecialsCompany.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: " & _
                    "Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try

        Return drSpecialsCompany
    End Function

    ''' <summary>
    ''' Like the filtered GetDataRow, except that a parameter whose Value is a String is compared
    ''' with LIKE, so '%' and '_' in that value act as wildcards.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecialsCompany
        'Retrieves the record from the SpecialsCompany table and populates the data row
        'with parameters values

        Dim drSpecialsCompany As clsRalbetoDrSpecialsCompany = Nothing

        Try
            Dim lstrClauses As New List(Of String)
            Dim strSql As String

            strSql = "SELECT" & _
                    " [SpecialID], [CompanyID]" & _
                    " " & _
                    "FROM [SpecialsCompany]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' TypeOf on a Nothing or DBNull value is False, so such parameters fall to "=".
                ' For example, @CompanyID with Value 12 gives "[CompanyID] = @CompanyID", while a
                ' String value "1%" gives "[CompanyID] LIKE @CompanyID".
                If TypeOf spParam.Value Is String Then
                    lstrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    lstrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            ' Clauses of both kinds are joined with AND, so every parameter must match. With no
            ' parameters the whole table is read and its first row returned.
            If lstrClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lstrClauses.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtSpecialsCompany As New clsRalbetoDtSpecialsCompany
                            sqlDataAdapter.Fill(dtSpecialsCompany)

                            If (dtSpecialsCompany.Rows.Count > 0) Then
                                ' A pattern can match many rows; only the first one the server
                                ' returns is kept, and without ORDER BY that choice is up to the
                                ' server.
                                drSpecialsCompany = dtSpecialsCompany.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: " & _
                    "Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try

        Return drSpecialsCompany
    End Function

End Class
