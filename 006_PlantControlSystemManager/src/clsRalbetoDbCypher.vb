' Provides data access for the Cypher table through its one column, CyhperType, with insert,
' update and single-row or whole-table select operations. Each operation comes in up to three
' forms: one that opens and closes its own connection from Connection.RalbetoConnectionString, one
' that runs on a connection the caller has already opened, and one that also enlists the caller's
' transaction. Values come either from a plain string or from a clsRalbetoDrCypher row, read by
' the FieldNameCyhperType column name. The ParamArray variants build their SET or WHERE text from
' the SqlParameter names and send the values as parameters. Each method is Shared and keeps no
' state between calls; apart from thread aborts, every failure is rethrown as an
' ApplicationException that names the method and table and keeps the original as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Partial Friend NotInheritable Class clsRalbetoDbCypher

    ''' <summary>
    ''' Column name used to read the value out of a clsRalbetoDrCypher row in the row-based
    ''' overloads; the SQL strings spell the same name out literally, so renaming the column means
    ''' changing both.
    ''' </summary>
    Public Const FieldNameCyhperType As String = "CyhperType"
    ''' <summary>
    ''' SQL type of that column; the parameters below state SqlDbType.VarChar directly instead of
    ''' reading this constant.
    ''' </summary>
    Public Const FieldTypeCyhperType As SqlDbType = SqlDbType.VarChar

#Region "Database CRUD Methods"

#Region "Insert Methods"

    ''' <summary>
    ''' Opens its own connection for this one statement, so the insert runs outside any caller
    ''' transaction and is committed by the server as soon as it succeeds.
    ''' </summary>
    Friend Shared Sub Insert(ByVal strCyhperType As String)

        Try
            Const strSql As String = "INSERT INTO [Cypher] ([CyhperType]) VALUES (@CyhperType)"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Timeout is in seconds; a statement still running after 15 seconds fails with
                    ' a SqlException, which the general catch below wraps.
                    scCommand.CommandTimeout = 15

                    ' Declaring the parameter as VarChar matches the column type instead of
                    ' letting SqlClient infer a Unicode type from the .NET String.
                    scCommand.Parameters _
                        .Add("@CyhperType", SqlDbType.VarChar).Value = _
                            strCyhperType

                    scCommand.ExecuteNonQuery()
                End Using

                ' If ExecuteNonQuery throws, this line is skipped, but leaving the Using block
                ' still disposes the connection, which closes it.
                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            ' A thread abort is passed on as it is, so it is never wrapped in
            ' ApplicationException; this catch has to come before the general one to take effect.
            Throw

        Catch exception As Exception
            ' Connection, timeout and SQL errors all end up here, so callers only need to catch
            ' ApplicationException and can read the database error from InnerException.
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Insert: Error inserting record to table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Same insert, but the value is taken from the row's CyhperType item; because that item is an
    ''' Object, a DBNull in the row is sent as SQL NULL.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrCypher)

        Try
            Const strSql As String = "INSERT INTO [Cypher] ([CyhperType]) VALUES (@CyhperType)"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters _
                        .Add("@CyhperType", SqlDbType.VarChar).Value = _
                            drRow.Item(FieldNameCyhperType)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Insert: Error inserting record to table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Runs on the caller's connection, which must already be open; it is neither opened nor closed
    ''' here, so the caller can issue several commands over one connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal strCyhperType As String)

        Try
            Const strSql As String = "INSERT INTO [Cypher] ([CyhperType]) VALUES (@CyhperType)"
            ' No transaction is attached; if the caller has begun a transaction on this
            ' connection, SqlClient refuses to run the command, so the transaction overload must
            ' be used instead.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        strCyhperType

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Insert: Error inserting record to table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Row-based form on the caller's open connection; connection ownership stays with the caller,
    ''' as in the overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal drRow As clsRalbetoDrCypher)

        Try
            Const strSql As String = "INSERT INTO [Cypher] ([CyhperType]) VALUES (@CyhperType)"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNameCyhperType)

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Insert: Error inserting record to table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Enlists the command in the caller's transaction, so this insert is committed or rolled back
    ''' with the caller's other work; nothing is committed here.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal strCyhperType As String)

        Try
            Const strSql As String = "INSERT INTO [Cypher] ([CyhperType]) VALUES (@CyhperType)"
            ' The transaction must have been started on scConnection; SqlClient rejects a command
            ' whose transaction belongs to another connection.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        strCyhperType

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Insert: Error inserting record to table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Row-based form inside the caller's transaction; the caller owns both the open connection and
    ''' the commit or rollback.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal stTransaction As SqlClient.SqlTransaction, _
                                       ByVal drRow As clsRalbetoDrCypher)

        Try
            Const strSql As String = "INSERT INTO [Cypher] ([CyhperType]) VALUES (@CyhperType)"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNameCyhperType)

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Insert: Error inserting record to table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub

#End Region


#Region "Update Methods"

    ''' <summary>
    ''' One parameter fills both the SET value and the WHERE match, so every row whose CyhperType
    ''' equals the given text is matched and set to that same text.
    ''' </summary>
    Friend Shared Sub Update(ByVal strCyhperType As String)

        Try
            Const strSql As String = "UPDATE [Cypher] SET [CyhperType] = @CyhperType " & _
                                     "WHERE [CyhperType] = @CyhperType"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters _
                        .Add("@CyhperType", SqlDbType.VarChar).Value = _
                            strCyhperType

                    ' The affected-row count is discarded, so a value that matches no row
                    ' completes without any error.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Update: Error updating record in table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Row-based form that opens its own connection; the value for both SET and WHERE comes from
    ''' the row's CyhperType item.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrCypher)

        Try
            Const strSql As String = "UPDATE [Cypher] SET [CyhperType] = @CyhperType " & _
                                     "WHERE [CyhperType] = @CyhperType"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters _
                        .Add("@CyhperType", SqlDbType.VarChar).Value = _
                            drRow.Item(FieldNameCyhperType)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Update: Error updating record in table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    Friend Shared Sub Update(ByVal strCyhperType As String, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim strSetCols As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                ' The parameter name serves as both column name and placeholder, so the leading @
                ' is required; the check runs before any connection is opened, and its exception
                ' is caught and wrapped by the general catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                End If

                ' Only the name is put into the SQL text, inside brackets; values always travel as
                ' parameters. TrimStart removes every leading @, so "@@A" also becomes [A].
                strSetCols.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & _
                               "] = " & spParam.ParameterName)
            Next spParam

            strSql = "UPDATE [Cypher] SET " & String.Join(", ", strSetCols.ToArray()) & _
                     " WHERE [CyhperType] = @CyhperType"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The key parameter is added ahead of the caller's ones under the fixed name
                    ' @CyhperType.
                    scCommand.Parameters _
                        .Add("@CyhperType", SqlDbType.VarChar).Value = _
                            strCyhperType

                    ' The caller's SqlParameter objects themselves are attached here; SqlClient
                    ' lets a parameter belong to only one collection at a time, so build fresh
                    ' parameters for each call.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Update: Error updating record in table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' String form on the caller's open connection; it matches and sets rows exactly as the first
    ''' Update does.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal strCyhperType As String)

        Try
            Const strSql As String = "UPDATE [Cypher] SET [CyhperType] = @CyhperType " & _
                                     "WHERE [CyhperType] = @CyhperType"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        strCyhperType

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Update: Error updating record in table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Row-based form on the caller's open connection, with the same SET and WHERE value taken from
    ''' the row.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal drRow As clsRalbetoDrCypher)

        Try
            Const strSql As String = "UPDATE [Cypher] SET [CyhperType] = @CyhperType " & _
                                     "WHERE [CyhperType] = @CyhperType"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNameCyhperType)

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Update: Error updating record in table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Dynamic SET form on the caller's open connection; the parameter names are checked and turned
    ''' into columns exactly as in the self-connecting version.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal strCyhperType As String, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim strSetCols As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                End If

                strSetCols.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & _
                               "] = " & spParam.ParameterName)
            Next spParam

            strSql = "UPDATE [Cypher] SET " & String.Join(", ", strSetCols.ToArray()) & _
                     " WHERE [CyhperType] = @CyhperType"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        strCyhperType

                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Update: Error updating record in table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' String form inside the caller's transaction; the update becomes visible to others only when
    ''' the caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal strCyhperType As String)

        Try
            Const strSql As String = "UPDATE [Cypher] SET [CyhperType] = @CyhperType " & _
                                     "WHERE [CyhperType] = @CyhperType"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        strCyhperType

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Update: Error updating record in table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Row-based form inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal drRow As clsRalbetoDrCypher)

        Try
            Const strSql As String = "UPDATE [Cypher] SET [CyhperType] = @CyhperType " & _
                                     "WHERE [CyhperType] = @CyhperType"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNameCyhperType)

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Update: Error updating record in table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub


    ''' <summary>
    ''' Dynamic SET form inside the caller's transaction; the name check runs before the command is
    ''' created, so a bad name adds nothing to the transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal strCyhperType As String, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim strSetCols As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                End If

                strSetCols.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & _
                               "] = " & spParam.ParameterName)
            Next spParam

            strSql = "UPDATE [Cypher] SET " & String.Join(", ", strSetCols.ToArray()) & _
                     " WHERE [CyhperType] = @CyhperType"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters _
                    .Add("@CyhperType", SqlDbType.VarChar).Value = _
                        strCyhperType

                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.Update: Error updating record in table ""Cypher"": " & exception.Message, exception)

        End Try
    End Sub

#End Region


#Region "Select Methods"

    ''' <summary>
    ''' Has no filter and no ORDER BY, so the row returned is whichever one the server delivers
    ''' first. Fill still loads the whole table, even though only one row is kept.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrCypher
        Dim drRow As clsRalbetoDrCypher = Nothing

        Try
            Const strSql As String = "SELECT [CyhperType] FROM [Cypher]"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The cast below relies on this typed table creating clsRalbetoDrCypher
                        ' rows.
                        Using dtTable As New clsRalbetoDtCypher()
                            sdaAdapter.Fill(dtTable)
                            ' Only the first row is kept; on an empty result drRow stays Nothing,
                            ' which callers must check before use.
                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDrCypher)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & exception.Message, exception)

        End Try

        ' Reached only when the Try succeeds, because every failure is rethrown.
        Return drRow
    End Function


    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCypher
        Dim drRow As clsRalbetoDrCypher = Nothing

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSql = "SELECT [CyhperType] FROM [Cypher]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                End If

                ' Trim removes @ from both ends of the name, unlike the TrimStart used in Update,
                ' so "@A@" also becomes [A].
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters the WHERE clause is left out and the call behaves like the
            ' parameterless GetDataRow.
            If strWhere.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join, which gives the same result as
                ' String.Join.
                strSql = strSql & " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The caller's parameters are attached as they are, so their declared types
                    ' and values are what reach the server.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDtCypher()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDrCypher)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & exception.Message, exception)

        End Try

        Return drRow
    End Function


    ''' <summary>
    ''' Same as the filtered GetDataRow, except that string values are matched with LIKE, so SQL
    ''' wildcards in them take effect.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCypher
        Dim drRow As clsRalbetoDrCypher = Nothing

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSql = "SELECT [CyhperType] FROM [Cypher]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value: a value of "A%" gives
                ' "[CyhperType] LIKE @CyhperType" and matches any text starting with A. Any other
                ' value, including DBNull, is compared with =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] = " & spParam.ParameterName)
                End If
            Next spParam

            If strWhere.Count > 0 Then
                ' Every condition must hold; mixed LIKE and = tests are joined with AND in
                ' parameter order.
                strSql = strSql & " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDtCypher()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDrCypher)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & exception.Message, exception)

        End Try

        Return drRow
    End Function


    ''' <summary>
    ''' Looks up by the given text only; if several rows share it, the first one returned by the
    ''' server is used.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strCyhperType As String) As clsRalbetoDrCypher
        Dim drRow As clsRalbetoDrCypher = Nothing

        Try
            Const strSql As String = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' AddWithValue infers the parameter type from the .NET String, which SqlClient
                    ' sends as NVarChar, unlike the explicit VarChar used by the insert and update
                    ' methods.
                    scCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDtCypher()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDrCypher)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & exception.Message, exception)

        End Try

        ' Nothing here means no row has this CyhperType.
        Return drRow
    End Function


    ''' <summary>
    ''' Returns the whole table unsorted. An empty table yields an empty clsRalbetoDtCypher, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtCypher
        ' Left unassigned on purpose: the only path to the Return passes through the New below,
        ' because any failure leaves by rethrowing.
        Dim dtTable As clsRalbetoDtCypher

        Try
            Const strSql As String = "SELECT [CyhperType] FROM [Cypher]"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The typed table is created inside the adapter block so that Fill loads
                        ' straight into it; the row count that Fill returns is not used.
                        dtTable = New clsRalbetoDtCypher()
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & exception.Message, exception)

        End Try

        ' Unlike the GetDataRow functions, the table is handed to the caller, who owns it from
        ' here on.
        Return dtTable
    End Function


    ''' <summary>
    ''' Returns the whole table sorted by strOrderBy, which has to be a list of column names, each
    ''' optionally followed by ASC or DESC, as the check below requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtCypher
        Dim dtTable As clsRalbetoDtCypher

        Try
            ' The sort text is joined into the SQL as it stands, so only column names, each
            ' with an optional ASC or DESC, are let through. "[CyhperType] DESC" passes;
            ' text with a quote, semicolon or dash is rejected. Null or empty text skips
            ' the check.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso _
               Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' Raised inside the Try, so the caller receives it wrapped in the general
                ' ApplicationException with this message included.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Whatever OrderByTerm returns is joined into the SQL text directly rather than sent
            ' as a parameter, so the pattern check above is what limits the sort text.
            Dim strSql As String = "SELECT [CyhperType] FROM [Cypher] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtTable = New clsRalbetoDtCypher()
                        ' Rows arrive in the order the server sorted them, and Fill keeps that
                        ' order in the typed table.
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch saveException As System.Threading.ThreadAbortException
            Throw

        Catch exception As Exception
            Throw New ApplicationException( _
                        "clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & exception.Message, exception)

        End Try

        Return dtTable
    End Function

#End Region

#End Region

End Class
