' Reads and writes the two-column Config table, which holds a varchar key and a varchar value,
' through shared ADO.NET helpers that each run one parameterized INSERT, UPDATE or SELECT. Each
' write shape comes in three forms. One opens and closes its own connection from
' Connection.RalbetoConnectionString, one runs on a connection the caller has already opened, and
' one also enlists the command in the caller's SqlTransaction so several writes commit or roll
' back together. Row-based overloads read their values from a clsRalbetoDrConfig through the
' column-name constants below. ParamArray overloads build their SET or WHERE lists from
' SqlParameter names, so a parameter name doubles as a column name. Every method rethrows
' ThreadAbortException untouched and wraps any other failure in an ApplicationException that keeps
' the original as its inner exception.
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbConfig

#Region " FIELD NAMES "
    ''' <summary>
    ''' Column names and SQL types of the Config table. The row-based overloads index
    ''' clsRalbetoDrConfig by these name constants, but the SQL text and parameter types spell the
    ''' names and VarChar out literally, so renaming a column means changing both places.
    ''' </summary>
    Public Const FieldNamefldConfigKey As String = "fldConfigKey"
    Public Const FieldTypefldConfigKey As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldConfigValue As String = "fldConfigValue"
    Public Const FieldTypefldConfigValue As SqlDbType = SqlDbType.VarChar
#End Region

    ''' <summary>
    ''' Adds one key/value pair on a connection of its own, opened here and disposed by the Using
    ''' block. The insert therefore runs outside any caller transaction and commits by itself as
    ''' soon as it succeeds.
    ''' </summary>
    Friend Shared Sub Insert(ByVal strfldConfigKey As String, ByVal strfldConfigValue As String)
        Try
            Dim strSQLQuery As String = _
                "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES (@fldConfigKey, @fldConfigValue)"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                    ' CommandTimeout is in seconds. A statement still running after 15 seconds
                    ' fails with a SqlException, which the generic handler below wraps like any
                    ' other error.
                    scCommand.CommandTimeout = 15
                    ' Both values travel as VarChar parameters instead of being spliced into the
                    ' SQL text. A Nothing value leaves the parameter without a value, which
                    ' SqlClient rejects, so DBNull.Value is the way to store NULL.
                    scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                    scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch e1 As Threading.ThreadAbortException
            ' ThreadAbortException is caught ahead of the generic handler and rethrown as is, so
            ' an aborting thread is not reported as a database error.
            Throw
        Catch e As Exception
            ' Any other failure, such as a connection, timeout or constraint error, becomes an
            ' ApplicationException whose message starts with the method name and keeps the
            ' original exception as InnerException.
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Insert: Error inserting record to table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Same insert as above, but both values are read from the typed row by the column-name
    ''' constants. The key comes from the row and is not generated by the database.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrConfig)
        Try
            Dim strSQLQuery As String = _
                "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES (@fldConfigKey, @fldConfigValue)"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15
                    ' drRow(FieldName...) reads the column through the row's default indexer. A
                    ' DBNull held in the row is sent as SQL NULL.
                    scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                    scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Insert: Error inserting record to table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open because nothing here opens it.
    ''' The connection is neither closed nor disposed, so its lifetime stays with the caller. If a
    ''' local transaction is pending on that connection, SqlClient refuses a command without it, so
    ''' the transaction overload must be used instead.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strfldConfigKey As String, ByVal strfldConfigValue As String)
        Try
            Dim strSQLQuery As String = _
                "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES (@fldConfigKey, @fldConfigValue)"
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Insert: Error inserting record to table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based form of the caller-connection insert. The same open-connection rule applies, and
    ''' the connection is left open afterwards.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal drRow As clsRalbetoDrConfig)
        Try
            Dim strSQLQuery As String = _
                "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES (@fldConfigKey, @fldConfigValue)"
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Insert: Error inserting record to table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Insert enlisted in the caller's transaction. stTransaction must belong to scConnection, and
    ''' the row becomes permanent only when the caller commits; a rollback removes it.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal strfldConfigKey As String, _
            ByVal strfldConfigValue As String)
        Try
            Dim strSQLQuery As String = _
                "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES (@fldConfigKey, @fldConfigValue)"
            ' Passing the transaction to the command constructor is what makes the statement part
            ' of it. Without it SqlClient raises an error on a connection with a pending
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Insert: Error inserting record to table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction. Both the connection and the transaction
    ''' are left open for the caller to finish.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrConfig)
        Try
            Dim strSQLQuery As String = _
                "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES (@fldConfigKey, @fldConfigValue)"
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Insert: Error inserting record to table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the value stored for one key, matching on fldConfigKey only. The key column
    ''' itself is never changed by this statement.
    ''' </summary>
    Friend Shared Sub Update(ByVal strfldConfigKey As String, ByVal strfldConfigValue As String)
        Try
            Dim strSQLQuery As String = _
                "UPDATE [Config] SET [fldConfigValue] = @fldConfigValue WHERE [fldConfigKey] = @fldConfigKey"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                    scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                    ' The affected-row count returned by ExecuteNonQuery is ignored, so a key that
                    ' does not exist updates nothing and raises no error. Callers that need
                    ' insert-or-update can check first with GetDataRow(key).
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Update: Error updating record in table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Takes both the key and the new value from the row. The row's key selects which record is
    ''' rewritten.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrConfig)
        Try
            Dim strSQLQuery As String = _
                "UPDATE [Config] SET [fldConfigValue] = @fldConfigValue WHERE [fldConfigKey] = @fldConfigKey"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                    scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Update: Error updating record in table ""Config"": " & e.Message, e)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal strfldConfigKey As String, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQLQuery As String
        Dim listCols As New List(Of String)
        Try
            For Each pParam As SqlParameter In aspParams
                ' A name without the leading @ raises here, inside the Try. The generic handler
                ' then wraps it once more, so the caller sees it as the inner exception of an
                ' Update error.
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' Example: a parameter named @fldConfigValue yields "[fldConfigValue] =
                    ' @fldConfigValue". TrimStart removes every leading @, so a name with two
                    ' leading @ signs maps to the same column.
                    listCols.Add("[" & pParam.ParameterName.TrimStart(New Char() {"@"}) & "] = " & _
                        pParam.ParameterName)
                End If
            Next
            ' Entries are joined with ", ". Two parameters @colA and @colB give UPDATE [Config]
            ' SET [colA] = @colA, [colB] = @colB WHERE [fldConfigKey] = @fldConfigKey.
            strSQLQuery = "UPDATE [Config] SET " & String.Join(", ", listCols.ToArray) & _
                " WHERE [fldConfigKey] = @fldConfigKey"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                    ' The caller's SqlParameter objects go into this command as they are, keeping
                    ' the type, size and value the caller set. SQL Server binds parameters by
                    ' name, so adding the key first does not affect matching.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Update: Error updating record in table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Key/value update on the caller's already open connection, which stays open afterwards.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strfldConfigKey As String, ByVal strfldConfigValue As String)
        Try
            Dim strSQLQuery As String = _
                "UPDATE [Config] SET [fldConfigValue] = @fldConfigValue WHERE [fldConfigKey] = @fldConfigKey"
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Update: Error updating record in table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on the caller's open connection. The row's key selects the record.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal drRow As clsRalbetoDrConfig)
        Try
            Dim strSQLQuery As String = _
                "UPDATE [Config] SET [fldConfigValue] = @fldConfigValue WHERE [fldConfigKey] = @fldConfigKey"
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Update: Error updating record in table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-driven update on the caller's connection. It follows the same naming and non-empty
    ''' rules as the self-connecting version, but opens and closes nothing.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strfldConfigKey As String, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQLQuery As String
        Dim listCols As New List(Of String)
        Try
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    listCols.Add("[" & pParam.ParameterName.TrimStart(New Char() {"@"}) & "] = " & _
                        pParam.ParameterName)
                End If
            Next
            strSQLQuery = "UPDATE [Config] SET " & String.Join(", ", listCols.ToArray) & _
                " WHERE [fldConfigKey] = @fldConfigKey"
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Update: Error updating record in table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Key/value update enlisted in the caller's transaction, so it commits or rolls back together
    ''' with the caller's other statements.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal strfldConfigKey As String, _
            ByVal strfldConfigValue As String)
        Try
            Dim strSQLQuery As String = _
                "UPDATE [Config] SET [fldConfigValue] = @fldConfigValue WHERE [fldConfigKey] = @fldConfigKey"
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = strfldConfigValue
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Update: Error updating record in table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update inside the caller's transaction. The transaction must belong to
    ''' scConnection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrConfig)
        Try
            Dim strSQLQuery As String = _
                "UPDATE [Config] SET [fldConfigValue] = @fldConfigValue WHERE [fldConfigKey] = @fldConfigKey"
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigKey)
                scCommand.Parameters.Add("@fldConfigValue", SqlDbType.VarChar).Value = drRow(FieldNamefldConfigValue)
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Update: Error updating record in table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-driven update inside the caller's transaction. The SET list is built exactly as in
    ''' the other ParamArray overloads before the command is enlisted.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal strfldConfigKey As String, _
            ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQLQuery As String
        Dim listCols As New List(Of String)
        Try
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    listCols.Add("[" & pParam.ParameterName.TrimStart(New Char() {"@"}) & "] = " & _
                        pParam.ParameterName)
                End If
            Next
            strSQLQuery = "UPDATE [Config] SET " & String.Join(", ", listCols.ToArray) & _
                " WHERE [fldConfigKey] = @fldConfigKey"
            ' Handing the transaction to the command here ties this statement to the caller's
            ' commit or rollback.
            Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@fldConfigKey", SqlDbType.VarChar).Value = strfldConfigKey
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.Update: Error updating record in table ""Config"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table and returns its first row, or Nothing when the table is empty. There
    ''' is no ORDER BY, so the database decides which row comes first, and with several keys the
    ''' result is not tied to any particular key.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrConfig
        Dim drRow As clsRalbetoDrConfig = Nothing
        Try
            Dim strSQLQuery As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using tblResult As New clsRalbetoDtConfig
                            ' Fill loads every row of the table into the typed table, even though
                            ' only the first row is kept.
                            daAdapter.Fill(tblResult)
                            If tblResult.Rows.Count > 0 Then
                                drRow = tblResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & e.Message, e)
        End Try
        Return drRow
    End Function

    ''' <summary>
    ''' Returns the first row that matches all the given parameters by equality, or Nothing when
    ''' none matches. Each parameter name minus its @ names a column, and the conditions are joined
    ''' with AND.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrConfig
        Dim drRow As clsRalbetoDrConfig = Nothing
        Try
            Dim strSQLQuery As String
            Dim pParam As SqlParameter
            Dim listCols As New List(Of String)
            strSQLQuery = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' Trim strips @ from both ends of the name, so @fldConfigKey gives
                    ' "[fldConfigKey] = @fldConfigKey".
                    listCols.Add("[" & pParam.ParameterName.Trim(New Char() {"@"}) & _
                        "] = " & pParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE clause is added, so the call returns the table's first
            ' row like the parameterless overload. With @fldConfigKey and @fldConfigValue the
            ' clause reads WHERE [fldConfigKey] = @fldConfigKey AND [fldConfigValue] =
            ' @fldConfigValue.
            If listCols.Count > 0 Then
                strSQLQuery = strSQLQuery & " WHERE " & Join(listCols.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The parameters are attached only after the SQL text is final, and SQL Server
                    ' binds them by name to the placeholders built above.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using tblResult As New clsRalbetoDtConfig
                            daAdapter.Fill(tblResult)
                            If tblResult.Rows.Count > 0 Then
                                drRow = tblResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & e.Message, e)
        End Try
        Return drRow
    End Function

    ''' <summary>
    ''' Works like GetDataRow(ParamArray), but a parameter whose Value is a String is matched with
    ''' LIKE, so the caller supplies wildcards such as % and _. Any other value is matched with =.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrConfig
        Dim drRow As clsRalbetoDrConfig = Nothing
        Try
            Dim strSQLQuery As String
            Dim pParam As SqlParameter
            Dim listCols As New List(Of String)
            strSQLQuery = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' The test checks the runtime type of Value, not the parameter's SqlDbType. A
                    ' string without wildcards behaves like equality, and a Value of Nothing or
                    ' DBNull takes the = branch. Example: @fldConfigKey with value "Pump%" yields
                    ' [fldConfigKey] LIKE @fldConfigKey and matches every key that starts with
                    ' Pump.
                    If TypeOf (pParam.Value) Is String Then
                        listCols.Add("[" & pParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] LIKE " & pParam.ParameterName)
                    Else
                        listCols.Add("[" & pParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] = " & pParam.ParameterName)
                    End If
                End If
            Next
            ' Conditions are combined with AND. With no parameters the first row of the whole
            ' table is returned.
            If listCols.Count > 0 Then
                strSQLQuery = strSQLQuery & " WHERE " & Join(listCols.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using tblResult As New clsRalbetoDtConfig
                            daAdapter.Fill(tblResult)
                            If tblResult.Rows.Count > 0 Then
                                drRow = tblResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & e.Message, e)
        End Try
        Return drRow
    End Function

    ''' <summary>
    ''' Looks up one key exactly and returns Nothing when it is absent, which lets callers choose
    ''' between Insert and Update.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strfldConfigKey As String) As clsRalbetoDrConfig
        Dim drRow As clsRalbetoDrConfig = Nothing
        Try
            Dim strSQLQuery As String = _
                "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers NVarChar from the String value, unlike the explicit
                    ' VarChar used by the other methods of this class. A Nothing key leaves the
                    ' parameter without a value.
                    scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using tblResult As New clsRalbetoDtConfig
                            daAdapter.Fill(tblResult)
                            ' Only the first row is returned; if the key occurs more than once,
                            ' the other rows are dropped.
                            If tblResult.Rows.Count > 0 Then
                                drRow = tblResult.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e1 As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & e.Message, e)
        End Try
        ' drRow stays Nothing unless a row was found, because any failure leaves the method
        ' through the exception handlers instead of reaching this line.
        Return drRow
    End Function

End Class
