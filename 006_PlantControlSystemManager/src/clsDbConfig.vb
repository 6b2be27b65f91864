' Reads and writes rows of the SQL Server [Config] table, whose columns are fldConfigKey,
' fldConfigValue and ConfigDescription, through ADO.NET parameterized commands. Insert,
' InsertManualKeys and Update each come in three forms: one opens its own connection from
' Connection.PcsConnectionString, one runs on a connection the caller has already opened, and one
' also enlists a caller's SqlTransaction. Updates locate the row by fldConfigKey. The ParamArray
' Update overloads build their SET list from the names of the SqlParameters passed in. GetDataRow
' reads the table back and returns its first row. Every method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException that keeps the original as the
' inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbConfig
    ''' <summary>
    ''' Column-name constants are the keys used to index a clsDrConfig row in the row-based
    ''' overloads, so renaming a column means changing both these strings and the SQL text in every
    ''' method.
    ''' </summary>
    Public Const FieldNamefldConfigKey As String = "fldConfigKey"
    ''' <summary>
    ''' The FieldType constants record each column's SqlDbType, but the methods pass SqlDbType
    ''' literals to Parameters.Add, so a change of column type has to be made in both places.
    ''' </summary>
    Public Const FieldTypefldConfigKey As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldConfigValue As String = "fldConfigValue"
    Public Const FieldTypefldConfigValue As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameConfigDescription As String = "ConfigDescription"
    Public Const FieldTypeConfigDescription As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Opens and disposes its own connection, so each call is a separate statement outside any
    ''' caller's transaction. Nothing is returned, and any constraint violation the server raises,
    ''' such as a duplicate key if the table enforces one, reaches the caller only as the wrapped
    ''' ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert( _
                    ByVal strfldConfigKey As String, _
                    ByVal strfldConfigValue As String, _
                    ByVal strConfigDescription As String)

        Try
            Dim strSql As String = "INSERT INTO [Config] " & _
                "([fldConfigKey], [fldConfigValue], [ConfigDescription]) VALUES " & _
                "(@fldConfigKey, @fldConfigValue, @ConfigDescription)"

            ' Create Connection 
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Limits the statement to 30 seconds; a timeout raises a SqlException, which
                    ' the general Catch wraps like any other failure.
                    cmdToExecute.CommandTimeout = 30
                    ' Add Parameters to Command Parameters collection
                    cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                    ' A Nothing value is bound as DBNull.Value so the column is stored as SQL
                    ' NULL. The key gets no such mapping and is bound exactly as passed.
                    If strfldConfigValue Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                    End If
                    ' The description uses NVarChar, unlike the VarChar key and value, so
                    ' non-ASCII description text is sent as Unicode.
                    If strConfigDescription Is Nothing Then
                        cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = strConfigDescription
                    End If
                    ' Execute query.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so an aborting thread is not turned into an
            ' ApplicationException by the general Catch below.
            Throw
        Catch ex As Exception
            'Error. Could not insert record. 
            Throw New ApplicationException("clsDbConfig.Insert: Error inserting record to table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of Insert: the three column values are read from a clsDrConfig by the
    ''' FieldName constants, so the row must expose columns with exactly those names.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
                    ByVal drRow As clsDbConfig.clsDrConfig)

        Try
            Dim strSql As String = "INSERT INTO [Config] " & _
                "([fldConfigKey], [fldConfigValue], [ConfigDescription]) VALUES " & _
                "(@fldConfigKey, @fldConfigValue, @ConfigDescription)"

            ' Create Connection 
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Add Parameters to Command Parameters collection
                    cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                    ' Row values are bound exactly as the row returns them, with no
                    ' Nothing-to-DBNull step, so a null column must already be DBNull in the row.
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = drRow(FieldNameConfigDescription)
                    ' Execute query.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not insert record. 
            Throw New ApplicationException("clsDbConfig.Insert: Error inserting record to table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <param name="scConnection">An open SqlConnection object that the method can use to call the database</param>
    Friend Shared Sub Insert( _
                    ByVal scConnection As SqlConnection, _
                    ByVal strfldConfigKey As String, _
                    ByVal strfldConfigValue As String, _
                    ByVal strConfigDescription As String)

        Try
            Dim strSql As String = "INSERT INTO [Config] " & _
                "([fldConfigKey], [fldConfigValue], [ConfigDescription]) VALUES " & _
                "(@fldConfigKey, @fldConfigValue, @ConfigDescription)"

            ' The caller owns scConnection: it must already be open, and this method neither
            ' opens, closes nor disposes it. Only the command is disposed. If the connection has a
            ' pending local transaction, ADO.NET rejects a command that is not enlisted in it, so
            ' use the transaction overload in that case.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                If strfldConfigValue Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                End If
                If strConfigDescription Is Nothing Then
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = strConfigDescription
                End If
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not insert record. 
            Throw New ApplicationException("clsDbConfig.Insert: Error inserting record to table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <param name="scConnection">An open SqlConnection object that the method can use to call the database</param>
    Friend Shared Sub InsertManualKeys( _
                    ByVal scConnection As SqlConnection, _
                    ByVal drRow As clsDbConfig.clsDrConfig)

        Try
            Dim strSql As String = "INSERT INTO [Config] " & _
                "([fldConfigKey], [fldConfigValue], [ConfigDescription]) VALUES " & _
                "(@fldConfigKey, @fldConfigValue, @ConfigDescription)"

            ' Same insert from a clsDrConfig on the caller's open connection, which is left open
            ' for further commands.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = drRow(FieldNameConfigDescription)
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not insert record. 
            Throw New ApplicationException("clsDbConfig.Insert: Error inserting record to table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <param name="scConnection">An open SqlConnection object that the method can use to call the database</param>
    ''' <param name="stTransaction">An open SqlTransaction object that the method can use to call the database</param>
    Friend Shared Sub Insert( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal strfldConfigKey As String, _
                    ByVal strfldConfigValue As String, _
                    ByVal strConfigDescription As String)

        Try
            Dim strSql As String = "INSERT INTO [Config] " & _
                "([fldConfigKey], [fldConfigValue], [ConfigDescription]) VALUES " & _
                "(@fldConfigKey, @fldConfigValue, @ConfigDescription)"

            ' Passing stTransaction to the SqlCommand constructor makes the insert part of the
            ' caller's transaction, so it is committed or rolled back together with the caller's
            ' other work. stTransaction must belong to scConnection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                If strfldConfigValue Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                End If
                If strConfigDescription Is Nothing Then
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = strConfigDescription
                End If
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not insert record. 
            Throw New ApplicationException("clsDbConfig.Insert: Error inserting record to table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <param name="scConnection">An open SqlConnection object that the method can use to call the database</param>
    ''' <param name="stTransaction">An open SqlTransaction object that the method can use to call the database</param>
    Friend Shared Sub InsertManualKeys( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal drRow As clsDbConfig.clsDrConfig)

        Try
            Dim strSql As String = "INSERT INTO [Config] " & _
                "([fldConfigKey], [fldConfigValue], [ConfigDescription]) VALUES " & _
                "(@fldConfigKey, @fldConfigValue, @ConfigDescription)"

            ' Transactional row-based insert; the commit or rollback and the closing of the
            ' connection are left to the caller.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = drRow(FieldNameConfigDescription)
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not insert record. 
            Throw New ApplicationException("clsDbConfig.Insert: Error inserting record to table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites both the value and the description of the row whose fldConfigKey matches.
    ''' ExecuteNonQuery's affected-row count is discarded, so an unknown key changes nothing and
    ''' raises no error.
    ''' </summary>
    Friend Shared Sub Update( _
                    ByVal strfldConfigKey As String, _
                    ByVal strfldConfigValue As String, _
                    ByVal strConfigDescription As String)

        Try
            ' Both non-key columns are always assigned, so passing Nothing for the description
            ' clears it to NULL rather than leaving it unchanged. Use the ParamArray overload to
            ' set only some columns.
            Dim strSql As String = "UPDATE [Config] SET " & _
                "[fldConfigValue] = @fldConfigValue, [ConfigDescription] = @ConfigDescription " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            ' Create Connection 
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Add Parameters to Command Parameters collection
                    cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                    ' The Nothing-to-DBNull mapping matters here as well: Nothing writes NULL over
                    ' the stored value.
                    If strfldConfigValue Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                    End If
                    If strConfigDescription Is Nothing Then
                        cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = strConfigDescription
                    End If
                    ' Execute query.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not Update record. 
            Throw New ApplicationException("clsDbConfig.Update: Error updating record in table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The WHERE clause uses the key value the row currently holds, so changing the key inside
    ''' drRow targets a different database row rather than renaming the existing one.
    ''' </summary>
    Friend Shared Sub Update( _
                    ByVal drRow As clsDbConfig.clsDrConfig)

        Try
            Dim strSql As String = "UPDATE [Config] SET " & _
                "[fldConfigValue] = @fldConfigValue, [ConfigDescription] = @ConfigDescription " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            ' Create Connection 
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Add Parameters to Command Parameters collection
                    cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                    ' Values go straight from the row into the parameters; the row's value and
                    ' description replace whatever is stored.
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = drRow(FieldNameConfigDescription)
                    ' Execute query.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not Update record. 
            Throw New ApplicationException("clsDbConfig.Update: Error updating record in table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates only the columns named by the supplied parameters. Each parameter's name without its
    ''' '@' must equal a [Config] column name, because that text becomes the column in the SET
    ''' clause.
    ''' </summary>
    Friend Shared Sub Update( _
                    ByVal strfldConfigKey As String, _
                    ByVal ParamArray aspParams() As SqlParameter)
            Dim strSql As String

            ' Collects one "[column] = @param" fragment per supplied parameter, in the order
            ' given.
            Dim liParts As New List(Of String)
        Try
                For Each sp As SqlParameter In aspParams
                    ' Names without the leading '@' are refused. This ApplicationException is
                    ' thrown inside the Try, so the caller receives it wrapped once more by the
                    ' "clsDbConfig.Update" Catch, with the original as the inner exception.
                    If Not sp.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                    End If
                    ' Example: a parameter named "@fldConfigValue" yields the fragment
                    ' "[fldConfigValue] = @fldConfigValue".
                    liParts.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
                Next

            ' With @fldConfigValue and @ConfigDescription passed, the text becomes "UPDATE
            ' [Config] SET [fldConfigValue] = @fldConfigValue, [ConfigDescription] =
            ' @ConfigDescription WHERE [fldConfigKey] = @fldConfigKey". With no parameters the SET
            ' list is empty, the statement does not parse, and the server error comes back
            ' wrapped.
            strSql = "UPDATE [Config] SET " & _
                 String.Join(", ", liParts.ToArray) & _
                 " WHERE " & _
                 "[fldConfigKey] = @fldConfigKey"

            ' Create Connection 
                Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                    ' Open Connection.
                    scConnection.Open()
                    Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                        cmdToExecute.CommandTimeout = 30
                        ' Add Parameters to Command Parameters collection
                        cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                        ' The caller's SqlParameter objects are added themselves, so their types
                        ' and values are sent as the caller set them. A parameter named
                        ' @fldConfigKey would clash with the key parameter already added. ADO.NET
                        ' also refuses a SqlParameter that already belongs to another command's
                        ' collection.
                        cmdToExecute.Parameters.AddRange(aspParams)
                        ' Execute query.
                        cmdToExecute.ExecuteNonQuery()
                    End Using

                    ' Close Connection.
                    scConnection.Close()
                End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not Update record. 
            Throw New ApplicationException("clsDbConfig.Update: Error updating record in table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <param name="scConnection">An open SqlConnection object that the method can use to call the database</param>
    Friend Shared Sub Update( _
                    ByVal scConnection As SqlConnection, _
                    ByVal strfldConfigKey As String, _
                    ByVal strfldConfigValue As String, _
                    ByVal strConfigDescription As String)

        ' Value-and-description update on the caller's already open connection, which stays open
        ' afterwards.
        Try
            Dim strSql As String = "UPDATE [Config] SET " & _
                "[fldConfigValue] = @fldConfigValue, [ConfigDescription] = @ConfigDescription " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                If strfldConfigValue Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                End If
                If strConfigDescription Is Nothing Then
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = strConfigDescription
                End If
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not Update record. 
            Throw New ApplicationException("clsDbConfig.Update: Error updating record in table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <param name="scConnection">An open SqlConnection object that the method can use to call the database</param>
    Friend Shared Sub Update( _
                    ByVal scConnection As SqlConnection, _
                    ByVal drRow As clsDbConfig.clsDrConfig)

        ' Row-based update on the caller's open connection; the key is read from drRow just as in
        ' the self-connecting form.
        Try
            Dim strSql As String = "UPDATE [Config] SET " & _
                "[fldConfigValue] = @fldConfigValue, [ConfigDescription] = @ConfigDescription " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = drRow(FieldNameConfigDescription)
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not Update record. 
            Throw New ApplicationException("clsDbConfig.Update: Error updating record in table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <param name="scConnection">An open SqlConnection object that the method can use to call the database</param>
    Friend Shared Sub Update( _
                    ByVal scConnection As SqlConnection, _
                    ByVal strfldConfigKey As String, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String
        
        Dim liParts As New List(Of String)
        ' Builds the same dynamic SET clause as the self-connecting ParamArray overload, with the
        ' same '@' check and the same column-name rule, but runs it on the caller's open
        ' connection.
        Try
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                liParts.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            strSql = "UPDATE [Config] SET " & _
                 String.Join(", ", liParts.ToArray) & _
                 " WHERE " & _
                 "[fldConfigKey] = @fldConfigKey"

            ' The command is disposed here, but the connection stays open for the caller.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not Update record. 
            Throw New ApplicationException("clsDbConfig.Update: Error updating record in table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <param name="scConnection">An open SqlConnection object that the method can use to call the database</param>
    ''' <param name="stTransaction">An open SqlTransaction object that the method can use to call the database</param>
    Friend Shared Sub Update( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal strfldConfigKey As String, _
                    ByVal strfldConfigValue As String, _
                    ByVal strConfigDescription As String)

        Try
            Dim strSql As String = "UPDATE [Config] SET " & _
                "[fldConfigValue] = @fldConfigValue, [ConfigDescription] = @ConfigDescription " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            ' Update enlisted in the caller's transaction. Its change becomes permanent only when
            ' the caller commits, and a rollback undoes it.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                If strfldConfigValue Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                End If
                If strConfigDescription Is Nothing Then
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = strConfigDescription
                End If
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not Update record. 
            Throw New ApplicationException("clsDbConfig.Update: Error updating record in table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <param name="scConnection">An open SqlConnection object that the method can use to call the database</param>
    ''' <param name="stTransaction">An open SqlTransaction object that the method can use to call the database</param>
    Friend Shared Sub Update( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal drRow As clsDbConfig.clsDrConfig)

        Try
            Dim strSql As String = "UPDATE [Config] SET " & _
                "[fldConfigValue] = @fldConfigValue, [ConfigDescription] = @ConfigDescription " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            ' Row-based update inside the caller's transaction; stTransaction must belong to
            ' scConnection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                cmdToExecute.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                cmdToExecute.Parameters.Add("@ConfigDescription", SqlDbType.NVarChar).Value = drRow(FieldNameConfigDescription)
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not Update record. 
            Throw New ApplicationException("clsDbConfig.Update: Error updating record in table ""Config"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Dynamic-column update inside the caller's transaction, combining the SET-list building from
    ''' parameter names with transaction enlistment.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldConfigKey As String, _
        ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String

        Dim liParts As New List(Of String)
        Try
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                liParts.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            strSql = "UPDATE [Config] SET " & _
                 String.Join(", ", liParts.ToArray) & _
                 " WHERE " & _
                 "[fldConfigKey] = @fldConfigKey"

            ' Only the command is bound to the transaction; the caller's SqlParameter objects join
            ' its parameter collection below.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Add Parameters to Command Parameters collection
                cmdToExecute.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Execute query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not Update record. 
            Throw New ApplicationException("clsDbConfig.Update: Error updating record in table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

#Region " Receiving Methods "

    ''' <summary>
    ''' Returns a single [Config] row, or Nothing when the table has no rows. It is the only read
    ''' method here and does not take a key.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDbConfig.clsDrConfig

        Dim drRow As clsDbConfig.clsDrConfig = Nothing

        Try
            ' The query has no WHERE or ORDER BY, so it loads the whole table, and when there are
            ' several rows SQL Server does not guarantee which one comes first.
            Dim strSql As String = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            ' Create Connection 
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using adpToFill As New SqlDataAdapter(cmdToExecute)
                        Using dtToReturn As New clsDtConfig
                            ' Fill loads every selected row into a clsDtConfig, the typed table
                            ' whose rows are clsDrConfig.
                            adpToFill.Fill(dtToReturn)
                            ' An empty table leaves drRow as Nothing, so callers must check for
                            ' Nothing before indexing the result.
                            If dtToReturn.Rows.Count > 0 Then
                                ' Okay only take the first one (hopefully only one!)
                                drRow = dtToReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Error. Could not get the data row. 
            Throw New ApplicationException("clsDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Returned outside the Try, so a failure never reaches this line and is seen only as the
        ' wrapped ApplicationException.
        Return drRow

    End Function


#End Region

End Class
