' Reads rows of the SecurityLevel table into typed tables, data sets and single rows. Each read
' builds a SELECT over the same three columns and may add two more parts: a WHERE clause built
' from the caller's SqlParameter objects, with column names resolved through GetColumnName, and an
' ORDER BY clause whose text is first checked by GetOrderBy. The result is then loaded with a
' SqlDataAdapter. Most methods open and dispose their own connection, while the GetDataRow family
' runs on a connection the caller supplies and keeps. Any failure other than ThreadAbortException
' is rethrown as an ApplicationException naming the method and table, with the original kept as
' the inner exception.
Partial Friend NotInheritable Class clsRalbetoDbSecurityLevel

#Region "Select Methods"

    ''' <summary>
    ''' Returns a typed table holding the rows whose SecurityLevelID equals intSecurityLevelID,
    ''' sorted by strOrderBy; no match gives an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intSecurityLevelID As Integer) As clsRalbetoDtSecurityLevel
        Try
            ' ORDER BY text is joined into the SQL rather than bound as a parameter, so it is
            ' checked before any connection is opened; a bad term throws here and is wrapped by
            ' the general handler below. Example: "SecurityLevelDescription DESC, SecurityLevelID"
            ' passes and is appended unchanged.
            strOrderBy = GetOrderBy(strOrderBy)
            'Build Query string.
            Const strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                     " FROM [SecurityLevel]" & _
                                     " WHERE [SecurityLevelID] = @SecurityLevelID" & _
                                     " ORDER BY "
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Opened explicitly; the enclosing Using closes it whether Fill succeeds, throws
                ' or the Return leaves the block early.
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL & strOrderBy, scRalbeto)
                    ' Fifteen seconds; a query that runs longer raises a SqlException, which
                    ' reaches the caller wrapped as an ApplicationException.
                    scmGet.CommandTimeout = 15
                    'Add params.
                    scmGet.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim dt As New clsRalbetoDtSecurityLevel()
                        ' Fills the typed table directly instead of a data set, so the caller gets
                        ' the table without a container.
                        sdaGet.Fill(dt)
                        ' The table is returned from inside the Using blocks; adapter, command and
                        ' connection are disposed after the value is captured, while the table
                        ' itself is not disposed and passes to the caller.
                        Return dt
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message embeds the original message and keeps ex as the inner exception, so the
            ' SQL error text survives the wrapping.
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of the table with no filter and no ORDER BY, so row order is whatever the
    ''' server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsSecurityLevel
        Try
            'Build Query string.
            Const strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                     " FROM [SecurityLevel]"
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL, scRalbeto)
                    scmGet.CommandTimeout = 15
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        ' Naming the source table makes Fill load the rows into the data set's
                        ' table called SecurityLevel instead of a default table name.
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row sorted by strOrderBy, after the same check used by the other sorted reads.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsSecurityLevel
        Try
            ' A null strOrderBy fails on Split inside GetOrderBy and an empty one yields a single
            ' empty term that fails the pattern, so both end as an ApplicationException.
            strOrderBy = GetOrderBy(strOrderBy)
            'Build Query string.
            Const strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                     " FROM [SecurityLevel]" & _
                                     " ORDER BY "
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL & strOrderBy, scRalbeto)
                    scmGet.CommandTimeout = 15
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter built from the caller's parameters: each parameter name must be "@" plus a
    ''' column name, and conditions are ANDed. With no parameters the query has no WHERE and returns
    ''' every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel
        Try
            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim lstWhere As New List(Of String)
            'Build Query string.
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                   " FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Checked first so a missing "@" gets its own message; GetColumnName would reject
                ' the name too, but with a column-mismatch message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column text comes from GetColumnName's fixed list, not from the caller,
                    ' and the parameter name is written only as the placeholder. Example:
                    ' "@securitylevelactive" with value True gives "[SecurityLevelActive] =
                    ' @securitylevelactive".
                    lstWhere.Add("[" & GetColumnName(spParam) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Two parameters, @SecurityLevelID and @SecurityLevelActive, produce " WHERE
            ' [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelActive] =
            ' @SecurityLevelActive".
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL, scRalbeto)
                    scmGet.CommandTimeout = 15
                    ' The caller's own parameter objects are bound, so their names match the
                    ' placeholders written above exactly. A DBNull value produces "= NULL", which
                    ' matches no rows under SQL Server's default null handling.
                    scmGet.Parameters.AddRange(aspParams)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter as the parameter overload of GetDataSet, followed by a checked ORDER BY clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel
        Try
            Dim lstWhere As New List(Of String)
            'Build Query string.
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                   " FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & GetColumnName(spParam) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The ORDER BY must follow the WHERE clause. It is validated here, before the
            ' connection opens, so an invalid sort fails without touching the database.
            strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL, scRalbeto)
                    scmGet.CommandTimeout = 15
                    scmGet.Parameters.AddRange(aspParams)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel
        Try
            Dim lstWhere As New List(Of String)
            'Build Query string.
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                   " FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & GetColumnName(spParam) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & GetColumnName(spParam) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL, scRalbeto)
                    scmGet.CommandTimeout = 15
                    scmGet.Parameters.AddRange(aspParams)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataSetLike with a validated ORDER BY clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel
        Try
            Dim lstWhere As New List(Of String)
            'Build Query string.
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                   " FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & GetColumnName(spParam) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & GetColumnName(spParam) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Added only after every filter condition is in place, so the clause order is SELECT,
            ' WHERE, ORDER BY.
            strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL, scRalbeto)
                    scmGet.CommandTimeout = 15
                    scmGet.Parameters.AddRange(aspParams)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads rows whose SecurityLevelID equals the argument into a data set; zero rows if none
    ''' match.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intSecurityLevelID As Integer) As clsRalbetoDsSecurityLevel
        Try
            'Build Query string.
            Const strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                     " FROM [SecurityLevel]" & _
                                     " WHERE [SecurityLevelID] = @SecurityLevelID"
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL, scRalbeto)
                    scmGet.CommandTimeout = 15
                    'Add params.
                    scmGet.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same ID filter as GetDataSet(Integer), with the sort text checked by GetOrderBy and appended
    ''' after the WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intSecurityLevelID As Integer) As clsRalbetoDsSecurityLevel
        Try
            ' The constant ends in " ORDER BY ", so only the checked text completes the statement
            ' when it is concatenated at command creation.
            strOrderBy = GetOrderBy(strOrderBy)
            'Build Query string.
            Const strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                     " FROM [SecurityLevel]" & _
                                     " WHERE [SecurityLevelID] = @SecurityLevelID" & _
                                     " ORDER BY "
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL & strOrderBy, scRalbeto)
                    scmGet.CommandTimeout = 15
                    'Add params.
                    scmGet.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Integer) and differs only in its error prefix. Nothing
    ''' checks that exactly one row came back: an unmatched ID gives an empty data set.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intSecurityLevelID As Integer) As clsRalbetoDsSecurityLevel
        Try
            'Build Query string.
            Const strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                     " FROM [SecurityLevel]" & _
                                     " WHERE [SecurityLevelID] = @SecurityLevelID"
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL, scRalbeto)
                    scmGet.CommandTimeout = 15
                    'Add params.
                    scmGet.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetRecord: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter over the caller's parameters, built and bound the same way as the parameter
    ''' overload of GetDataSet, returning a data set.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel
        Try
            Dim lstWhere As New List(Of String)
            'Build Query string.
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                   " FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & GetColumnName(spParam) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL, scRalbeto)
                    scmGet.CommandTimeout = 15
                    scmGet.Parameters.AddRange(aspParams)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetRecord: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-for-strings filter, as in GetDataSetLike, returning a data set.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel
        Try
            Dim lstWhere As New List(Of String)
            'Build Query string.
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                   " FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & GetColumnName(spParam) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & GetColumnName(spParam) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            'Create connection.
            Using scRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scRalbeto.Open()
                'Create command.
                Using scmGet As New SqlClient.SqlCommand(strSQL, scRalbeto)
                    scmGet.CommandTimeout = 15
                    scmGet.Parameters.AddRange(aspParams)
                    Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                        Dim ds As New clsRalbetoDsSecurityLevel
                        sdaGet.Fill(ds, "SecurityLevel")
                        Return ds
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetRecord: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the unfiltered table, or Nothing when the table is empty. Without
    ''' ORDER BY, which row comes first is up to the server. The connection belongs to the caller
    ''' and is not disposed here.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrSecurityLevel
        ' Starts as Nothing so an empty result, or any path that skips the assignment, returns
        ' Nothing.
        Dim drGet As clsRalbetoDrSecurityLevel = Nothing
        Try
            'Build Query string.
            Const strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                     " FROM [SecurityLevel]"
            ' Uses the caller's connection. SqlDataAdapter.Fill opens it if closed and closes it
            ' again afterwards, and leaves an already open connection open.
            Using scmGet As New SqlClient.SqlCommand(strSQL, scConnection)
                scmGet.CommandTimeout = 15
                Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                    ' The table is disposed when this block ends, while its first row is handed
                    ' back to the caller.
                    Using dt As New clsRalbetoDtSecurityLevel()
                        sdaGet.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Only the first row is kept; any further rows are dropped along with
                            ' the table.
                            drGet = CType(dt.Rows(0), clsRalbetoDrSecurityLevel)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
        ' Returned after the Try so both the empty and the found case share one exit.
        Return drGet
    End Function


    ''' <summary>
    ''' Equality-filtered version of GetDataRow on the caller's connection. The parameters are
    ''' checked and mapped exactly as in GetDataSet, and only the first matching row or Nothing
    ''' comes back.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSecurityLevel
        Dim drGet As clsRalbetoDrSecurityLevel = Nothing
        Try
            Dim lstWhere As New List(Of String)
            'Build Query string.
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                   " FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & GetColumnName(spParam) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            'Create command.
            Using scmGet As New SqlClient.SqlCommand(strSQL, scConnection)
                scmGet.CommandTimeout = 15
                'Add select params.
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                    Using dt As New clsRalbetoDtSecurityLevel
                        sdaGet.Fill(dt)
                        ' A filter matching nothing leaves drGet as Nothing rather than raising an
                        ' error.
                        If dt.Rows.Count > 0 Then
                            drGet = CType(dt.Rows(0), clsRalbetoDrSecurityLevel)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
        Return drGet
    End Function

    ''' <summary>
    ''' LIKE-for-strings version of the filtered GetDataRow: string values compare with LIKE and
    ''' others with "=". It returns the first match or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSecurityLevel
        Dim drGet As clsRalbetoDrSecurityLevel = Nothing
        Try
            Dim lstWhere As New List(Of String)
            'Build Query string.
            Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive]" & _
                                   " FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' A string value containing % or _ acts as a wildcard pattern here, unlike in
                    ' GetDataRow, where it is compared literally.
                    lstWhere.Add("[" & GetColumnName(spParam) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & GetColumnName(spParam) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            'Create command.
            Using scmGet As New SqlClient.SqlCommand(strSQL, scConnection)
                scmGet.CommandTimeout = 15
                'Add select params.
                scmGet.Parameters.AddRange(aspParams)
                Using sdaGet As New SqlClient.SqlDataAdapter(scmGet)
                    Using dt As New clsRalbetoDtSecurityLevel
                        sdaGet.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drGet = CType(dt.Rows(0), clsRalbetoDrSecurityLevel)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table ""SecurityLevel"": " & ex.Message, ex)
        End Try
        Return drGet
    End Function

    Private Shared Function GetColumnName(ByVal spParam As SqlClient.SqlParameter) As String
        ' Checks the table's three columns in order and stops at the first match, so the returned
        ' text always comes from this fixed list.
        For Each strColumn As String In New String() {"SecurityLevelID", "SecurityLevelDescription", "SecurityLevelActive"}
            If String.Equals(spParam.ParameterName, "@" & strColumn, StringComparison.OrdinalIgnoreCase) Then Return strColumn
        Next
        ' Reached only when no column matched; it stops the query from being built with an unknown
        ' column.
        Throw New ApplicationException("Parameter name does not match a column of table ""SecurityLevel"". Parameter: " & spParam.ParameterName)
    End Function

    ''' <summary>
    ''' Checks a comma-separated sort list term by term against the column list and returns the
    ''' original text unchanged, so the caller's spacing and case reach the SQL as given.
    ''' </summary>
    Private Shared Function GetOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows an optional SecurityLevel qualifier with or without brackets, then
        ' one of the three column names with or without brackets, then an optional ASC or DESC,
        ' with spaces around it. The ^ and $ anchors force the whole term to match:
        ' "[SecurityLevel].[SecurityLevelID] desc" passes, "SecurityLevelID DESC NULLS" fails.
        Const strTermPattern As String = "^\s*((\[SecurityLevel\]|SecurityLevel)\.)?(\[(SecurityLevelID|SecurityLevelDescription|SecurityLevelActive)\]|SecurityLevelID|SecurityLevelDescription|SecurityLevelActive)(\s+(ASC|DESC))?\s*$"
        ' Splitting on commas means a trailing or doubled comma, as in "SecurityLevelID,", yields
        ' an empty term that fails the pattern.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' IgnoreCase lets "securitylevelid asc" pass as well.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strTerm, strTermPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' The whole list is rejected if any single term fails, and the message quotes the
                ' full text as passed.
                Throw New ApplicationException("Invalid sort expression for table ""SecurityLevel"": " & strOrderBy)
            End If
        Next
        ' Returned only after every term has matched; callers concatenate this text straight after
        ' " ORDER BY ".
        Return strOrderBy
    End Function

#End Region 'Select Methods

End Class
