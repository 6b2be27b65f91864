Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevel
    ''' <summary>
    ''' Updates an existing record in the SecurityLevel table
    ''' </summary>
    ''' <param name="scConnection">Connection class to the Ralbeto database</param>
    ''' <param name="intSecurityLevelID">Identity. Security Level ID</param>
    ''' <param name="aspParams">Columns to set values for</param>
    ''' <exception cref="ApplicationException">Error updating record in table SecurityLevel</exception>
    ''' <remarks></remarks> 
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intSecurityLevelID As Integer, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Dim strSql As String
        Dim aslstParams As New Generic.List(Of String)
        Try
            For Each spParameter As SqlParameter In aspParams
                ' Checked before any SQL is built, so a bad name fails here without reaching the
                ' server. The column name is cut from the part after the '@'.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Each parameter name doubles as the column name, so "@SecurityLevelActive" gives
                ' "[SecurityLevelActive] = @SecurityLevelActive". The name must match a
                ' SecurityLevel column exactly or the server rejects the statement. Two parameters
                ' give "SET [A] = @A, [B] = @B".
                aslstParams.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' With no parameters the SET list is empty, the statement is invalid at the server,
            ' and the call ends in ApplicationException.
            strSql = "UPDATE [SecurityLevel] " & _
                    "SET " & String.Join(", ", aslstParams.ToArray) & " " & _
                    "WHERE [SecurityLevelID] = @SecurityLevelID"
            ' Uses the caller's connection, which must already be open; it is not closed here.
            ' SqlClient refuses to run a command outside the pending transaction of its
            ' connection. This overload therefore fits only a connection with no open transaction.
            Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)
                ' Fifteen seconds, half the SqlCommand default of 30. A timeout raises
                ' SqlException, which the general catch below wraps.
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                ' The caller's SqlParameter objects are attached to this command as they are, not
                ' copied. A SqlParameter can belong to only one parameter collection, so objects
                ' passed once cannot be passed to a later call; build new ones each time.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch Err As Threading.ThreadAbortException
            ' Caught separately so that a thread abort is not wrapped in ApplicationException by
            ' the general catch. The runtime re-raises an abort at the end of any catch anyway.
            Throw
        Catch Err As Exception
            ' Wraps every other failure and keeps the original as InnerException, so callers only
            ' need to catch ApplicationException.
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.Update: Error updating record in table ""SecurityLevel"": " & Err.Message, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Updates an existing record in the SecurityLevel table
    ''' </summary>
    ''' <param name="scConnection">Connection class to the Ralbeto database</param>
    ''' <param name="stTransaction">Transaction within which to conduct the query.</param>    
    ''' <param name="intSecurityLevelID">Identity. Note that there is a stored procedure called that relies on an update to this hence can not be changed by the user.</param>
    ''' <param name="strSecurityLevelDescription">Security Level Description. Description of the level of security this applies to. Note this can be blank but requires null to be passed to stored proc if a value is required.</param>
    ''' <param name="blnSecurityLevelActive">Security Level Active - When a level is no longer required it is disabled to preserve historic information and to prevent the user from assigning new people to it. Note that database can not physically enforce this but the application will.</param>
    ''' <exception cref="ApplicationException">Error updating record in table SecurityLevel</exception>
    ''' <remarks></remarks> 
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal intSecurityLevelID As Integer, _
                    ByVal strSecurityLevelDescription As String, _
                    ByVal blnSecurityLevelActive As Boolean)
        Try
            Dim strSQL As String = "UPDATE [SecurityLevel] " & _
                                    "SET [SecurityLevelDescription] = @SecurityLevelDescription, [SecurityLevelActive] = @SecurityLevelActive " & _
                                    "WHERE [SecurityLevelID] = @SecurityLevelID"
            ' The caller owns both the connection and the transaction. Commit or rollback is left
            ' to the caller, so this update is undone if the caller rolls back.
            Using com As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                com.CommandTimeout = 15
                com.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                com.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = strSecurityLevelDescription
                com.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = blnSecurityLevelActive
                com.ExecuteNonQuery()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.Update: Error updating record in table ""SecurityLevel"": " & Err.Message, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Updates an existing record in the SecurityLevel table
    ''' </summary>
    ''' <param name="scConnection">Connection class to the Ralbeto database</param>
    ''' <param name="stTransaction">Transaction within which to conduct the query</param>
    ''' <param name="drRow">SecurityLevel grouping containing the values to use in the update</param>
    ''' <exception cref="ApplicationException">Error updating record in table SecurityLevel</exception>
    ''' <remarks></remarks> 
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrSecurityLevel)
        Try
            Dim strSQL As String = "UPDATE [SecurityLevel] " & _
                                    "SET [SecurityLevelDescription] = @SecurityLevelDescription, [SecurityLevelActive] = @SecurityLevelActive " & _
                                    "WHERE [SecurityLevelID] = @SecurityLevelID"
            ' Same ownership rule as the other transaction overload. Values are read from the row
            ' through the field name constants.
            Using com As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                com.CommandTimeout = 15
                com.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
                com.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = drRow(FieldNameSecurityLevelDescription)
                com.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = drRow(FieldNameSecurityLevelActive)
                com.ExecuteNonQuery()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.Update: Error updating record in table ""SecurityLevel"": " & Err.Message, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Updates an existing record in the SecurityLevel table
    ''' </summary>
    ''' <param name="scConnection">Connection class to the Ralbeto database</param>
    ''' <param name="stTransaction">Transaction within which to conduct the query</param>
    ''' <param name="intSecurityLevelID">Identity. Security Level ID</param>
    ''' <param name="aspParams">Columns to set values for</param>
    ''' <exception cref="ApplicationException">Error updating record in table SecurityLevel</exception>
    ''' <remarks></remarks> 
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSecurityLevelID As Integer, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        Dim strSql As String
        Dim aslstParams As New Generic.List(Of String)
        Try
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                aslstParams.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next
            strSql = "UPDATE [SecurityLevel] " & _
                    "SET " & String.Join(", ", aslstParams.ToArray) & " " & _
                    "WHERE [SecurityLevelID] = @SecurityLevelID"
            ' Same SET list rules as the overload without a transaction: names become column
            ' names, and an empty list fails at the server.
            Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.Update: Error updating record in table ""SecurityLevel"": " & Err.Message, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first SecurityLevel grouping in the table.
    ''' </summary>
    ''' <returns>SecurityLevel grouping. If no records are found then Nothig is returned</returns>
    ''' <remarks></remarks>    
    Friend Shared Function GetDataRow() As clsRalbetoDrSecurityLevel
        Dim drResult As clsRalbetoDrSecurityLevel = Nothing
        Try
            'Build SQL
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            'Get a table reader
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtResult As New clsRalbetoDtSecurityLevel
                            daAdapter.Fill(dtResult)
                            ' There is no ORDER BY, so which row comes first is up to the server
                            ' and can differ between calls. An empty table returns Nothing.
                            If dtResult.Rows.Count > 0 Then
                                drResult = CType(dtResult.Rows(0), clsRalbetoDrSecurityLevel)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Returns a SecurityLevel grouping based on the parameters passed in. Multiple parameters should be separated with an AND operator.
    ''' </summary>
    ''' <param name="aspParams">Params to filter the results by</param>
    ''' <returns>SecurityLevel grouping. If no records are found then Nothig is returned</returns>
    ''' <remarks></remarks>    
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSecurityLevel
        Dim drResult As clsRalbetoDrSecurityLevel = Nothing
        Try
            'SQL to run
            Dim strSql As String
            'Where clause
            Dim aslstParams As New Generic.List(Of String)
            'Build SQL
            strSql = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            ' Filters are joined with AND. For example, @SecurityLevelActive and
            ' @SecurityLevelDescription give "WHERE [SecurityLevelActive] = @SecurityLevelActive
            ' AND [SecurityLevelDescription] = @SecurityLevelDescription". With no parameters
            ' there is no WHERE and every row is read.
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                aslstParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            'Apply WHERE parameters if specified
            If aslstParams.Count > 0 Then strSql &= " WHERE " & Join(aslstParams.ToArray, " AND ")
            'Get a table reader
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    ' As in Update, the caller's parameter objects become part of this command and
                    ' cannot be passed to another call.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtResult As New clsRalbetoDtSecurityLevel
                            daAdapter.Fill(dtResult)
                            ' Only the first match is returned and the rest are dropped. Without
                            ' ORDER BY, which match counts as first is not fixed.
                            If dtResult.Rows.Count > 0 Then
                                drResult = CType(dtResult.Rows(0), clsRalbetoDrSecurityLevel)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Returns a SecurityLevel grouping based on the parameters passed in. Multiple parameters should be separated with an AND operator.
    ''' </summary>
    ''' <param name="aspParams">Params to filter the results by</param>
    ''' <returns>SecurityLevel grouping. If no records are found then Nothig is returned</returns>
    ''' <remarks></remarks>    
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSecurityLevel
        Dim drResult As clsRalbetoDrSecurityLevel = Nothing
        Try
            'SQL to run
            Dim strSql As String
            'Where clause
            Dim aslstParams As New Generic.List(Of String)
            'Build SQL
            strSql = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            ' Same WHERE building as GetDataRow, except that string values use LIKE.
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    ' String values are compared with LIKE, so '%' and '_' in the value act as
                    ' wildcards. For example, "Oper%" matches every description starting with
                    ' "Oper". A string with no wildcard acts much like an equality test.
                    aslstParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Every non-string value takes this branch, including Nothing and
                    ' DBNull.Value, since TypeOf Nothing Is String is False.
                    aslstParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            'Apply WHERE parameters if specified
            If aslstParams.Count > 0 Then strSql &= " WHERE " & Join(aslstParams.ToArray, " AND ")
            'Get a table reader
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtResult As New clsRalbetoDtSecurityLevel
                            daAdapter.Fill(dtResult)
                            If dtResult.Rows.Count > 0 Then
                                drResult = CType(dtResult.Rows(0), clsRalbetoDrSecurityLevel)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Returns the SecurityLevel grouping with the given identity.
    ''' </summary>
    ''' <param name="intSecurityLevelID">Identity. Security Level ID</param>    
    ''' <returns>SecurityLevel grouping. If no records are found then Nothig is returned</returns>
    ''' <remarks></remarks>    
    Friend Shared Function GetDataRow(ByVal intSecurityLevelID As Integer) As clsRalbetoDrSecurityLevel
        Dim drResult As clsRalbetoDrSecurityLevel = Nothing
        Try
            'Build SQL
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"
            'Get a table reader
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtResult As New clsRalbetoDtSecurityLevel
                            daAdapter.Fill(dtResult)
                            ' Zero rows gives Nothing rather than an exception, so callers must
                            ' check before use.
                            If dtResult.Rows.Count > 0 Then
                                drResult = CType(dtResult.Rows(0), clsRalbetoDrSecurityLevel)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Returns a grouping of SecurityLevel groupings. If no records are found then an empty table is returned
    ''' </summary>
    ''' <returns>grouping of SecurityLevel groupings</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable() As clsRalbetoDtSecurityLevel
        ' The table is only assigned inside the Using. Any failure before that leaves through the
        ' catch, so Return is reached only after a successful Fill.
        Dim dtResults As clsRalbetoDtSecurityLevel
        Try
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtResults = New clsRalbetoDtSecurityLevel
                        daAdapter.Fill(dtResults)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a grouping of SecurityLevel groupings. If no records are found then an empty table is returned
    ''' </summary>
    ''' <param name="strOrderBy">Columns to sort the results by</param>
    ''' <returns>grouping of SecurityLevel groupings</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtSecurityLevel
        Dim dtResults As clsRalbetoDtSecurityLevel
        Try
            ' Runs inside the Try, so a rejected sort clause reaches the caller as an
            ' ApplicationException that wraps the one thrown by ValidateOrderBy. It runs before
            ' any connection is opened.
            ValidateOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtResults = New clsRalbetoDtSecurityLevel
                        daAdapter.Fill(dtResults)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a grouping of SecurityLevel groupings. Groupings returned are based on the parameters and values passed in. If no records are found then an empty table is returned
    ''' </summary>
    ''' <param name="aspParams">Params to filter the results by</param>
    ''' <returns>grouping of SecurityLevel groupings</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtSecurityLevel
        Dim dtResults As clsRalbetoDtSecurityLevel
        Try
            'SQL to run
            Dim strSql As String
            'Where clause
            Dim aslstParams As New Generic.List(Of String)
            'Build SQL
            strSql = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            ' Same AND-joined equality filters as the GetDataRow overload. No parameters returns
            ' the whole table.
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                aslstParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            'Apply WHERE parameters if specified
            If aslstParams.Count > 0 Then strSql &= " WHERE " & Join(aslstParams.ToArray, " AND ")
            'Get a table reader
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtResults = New clsRalbetoDtSecurityLevel
                        daAdapter.Fill(dtResults)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a grouping of SecurityLevel groupings. Groupings returned are based on the parameters and values passed in. If no records are found then an empty table is returned
    ''' </summary>
    ''' <param name="strOrderBy">Columns to sort the results by</param>
    ''' <param name="aspParams">Params to filter the results by</param>
    ''' <returns>grouping of SecurityLevel groupings</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtSecurityLevel
        Dim dtResults As clsRalbetoDtSecurityLevel
        Try
            'SQL to run
            Dim strSql As String
            'Where clause
            Dim aslstParams As New Generic.List(Of String)
            'Build SQL
            strSql = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            ' Same filters as GetDataTable, after which the sort text is checked and appended.
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                aslstParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            'Apply WHERE parameters if specified
            If aslstParams.Count > 0 Then strSql &= " WHERE " & Join(aslstParams.ToArray, " AND ")
            ' Checked after the WHERE clause is built but before the connection opens. The sort
            ' text is appended as it stands because ORDER BY column names cannot be passed as
            ' parameters.
            ValidateOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy
            'Get a table reader
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtResults = New clsRalbetoDtSecurityLevel
                        daAdapter.Fill(dtResults)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a grouping of SecurityLevel groupings. Groupings returned are based on the parameters and values passed in. If no records are found then an empty table is returned
    ''' </summary>
    ''' <param name="aspParams">Params to filter the results by</param>
    ''' <returns>grouping of SecurityLevel groupings</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtSecurityLevel
        Dim dtResults As clsRalbetoDtSecurityLevel
        Try
            'SQL to run
            Dim strSql As String
            'Where clause
            Dim aslstParams As New Generic.List(Of String)
            'Build SQL
            strSql = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            For Each spParameters As SqlParameter In aspParams
                If Not spParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameters.ParameterName)
                If TypeOf spParameters.Value Is String Then
                    ' Same split as GetDataRowLike: string values use LIKE with their wildcards,
                    ' and all other values use equality.
                    aslstParams.Add("[" & spParameters.ParameterName.Trim("@"c) & "] LIKE " & spParameters.ParameterName)
                Else
                    aslstParams.Add("[" & spParameters.ParameterName.Trim("@"c) & "] = " & spParameters.ParameterName)
                End If
            Next
            'Apply WHERE parameters if specified
            If aslstParams.Count > 0 Then strSql &= " WHERE " & Join(aslstParams.ToArray, " AND ")
            'Get a table reader
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtResults = New clsRalbetoDtSecurityLevel
                        daAdapter.Fill(dtResults)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a grouping of SecurityLevel groupings. Groupings returned are based on the parameters and values passed in. If no records are found then an empty table is returned
    ''' </summary>
    ''' <param name="strOrderBy">Columns to sort the results by</param>
    ''' <param name="aspParams">Params to filter the results by</param>
    ''' <returns>grouping of SecurityLevel groupings</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtSecurityLevel
        Dim dtResults As clsRalbetoDtSecurityLevel
        Try
            'SQL to run
            Dim strSql As String
            'Where clause
            Dim aslstParams As New Generic.List(Of String)
            'Build SQL
            strSql = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            For Each spParameters As SqlParameter In aspParams
                If Not spParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameters.ParameterName)
                If TypeOf spParameters.Value Is String Then
                    ' Same split as GetDataTableLike, followed by the same sort check.
                    aslstParams.Add("[" & spParameters.ParameterName.Trim("@"c) & "] LIKE " & spParameters.ParameterName)
                Else
                    aslstParams.Add("[" & spParameters.ParameterName.Trim("@"c) & "] = " & spParameters.ParameterName)
                End If
            Next
            'Apply WHERE parameters if specified
            If aslstParams.Count > 0 Then strSql &= " WHERE " & Join(aslstParams.ToArray, " AND ")
            ' Same order as GetDataTableSort: filters first, then the sort check, then the
            ' connection.
            ValidateOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy
            'Get a table reader
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtResults = New clsRalbetoDtSecurityLevel
                        daAdapter.Fill(dtResults)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a grouping of SecurityLevel groupings. Groupings returned are based on the parameters and values passed in. If no records are found then an empty table is returned
    ''' </summary>
    ''' <param name="intSecurityLevelID">Identity. Security Level ID</param>
    ''' <returns>grouping of SecurityLevel groupings</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal intSecurityLevelID As Integer) As clsRalbetoDtSecurityLevel
        Dim dtResults As clsRalbetoDtSecurityLevel
        Try
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 15
                    ' A missing ID gives an empty table rather than Nothing, unlike GetDataRow
                    ' with the same ID.
                    cmCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtResults = New clsRalbetoDtSecurityLevel
                        daAdapter.Fill(dtResults)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Err As Threading.ThreadAbortException
            Throw
        Catch Err As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & Err.Message, Err)
        End Try
        Return dtResults
    End Function

End Class
