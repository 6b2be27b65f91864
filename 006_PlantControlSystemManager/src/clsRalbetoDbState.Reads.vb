Partial Friend NotInheritable Class clsRalbetoDbState

#Region "CheckOrderBy"
    '********************************************************************************
    '* Method: CheckOrderBy
    '*
    '* Purpose: Make sure an ORDER BY clause holds only column names, brackets,
    '*          commas, dots and spaces.
    '*
    '* Inputs: strOrderBy: The ORDER BY clause.
    '*
    '* Returns: The unchanged ORDER BY clause, or "(SELECT NULL)" when it is empty.
    '*
    '********************************************************************************
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' A Nothing clause skips the pattern test. An empty string also matches, because the
        ' pattern allows zero characters. Both come back as "(SELECT NULL)", which callers append
        ' after "ORDER BY ", so the rows are left unsorted.
        If strOrderBy IsNot Nothing AndAlso _
           Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller runs this check inside its own Try block. The ArgumentException
            ' therefore reaches their callers as the InnerException of an ApplicationException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If

        ' Any other clause goes into the SQL text exactly as given; this check only rejects and
        ' never rewrites it.
        Return OrderByTerm(strOrderBy)

    End Function
#End Region

#Region "GetDataRow"
    '********************************************************************************
    '* Method: GetDataRow
    '*
    '* Purpose: Get the first permissable row of the "State" table.
    '*
    '* Inputs: None
    '*
    '* Returns: The requested StateRow.
    '*
    '********************************************************************************
    Friend Shared Function GetDataRow() As clsRalbetoDrState

        ' Stays Nothing when the State table is empty, so callers must test the result for
        ' Nothing.
        Dim drState As clsRalbetoDrState = Nothing

        Try

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    ' Seconds the server gets to run the SELECT before SqlClient cancels it. A
                    ' timeout reaches the caller wrapped in the ApplicationException below.
                    cmd.CommandTimeout = 15

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        Using dt As New clsRalbetoDtState
                            ' No ORDER BY is sent, so which row SQL Server returns first is not
                            ' guaranteed. Every row is read even though only one is kept.
                            da.Fill(dt)

                            ' Isolate the requested record
                            If (dt.Rows.Count > 0) Then
                                drState = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                ' The Using block closes the connection as well, including when an exception skips
                ' this line.
                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' Rethrown as is, so the general handler below never wraps a thread abort into an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataRow: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return drState

    End Function
#End Region

#Region "GetDataRow(SQLParameter)"
    '********************************************************************************
    '* Method: GetDataRow
    '*
    '* Purpose: Get the first permissable row of the "State" table.
    '*
    '* Inputs: SQLParameters to filter the select.
    '*
    '* Returns: The requested StateRow.
    '*
    '********************************************************************************
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrState

        ' Stays Nothing when no row matches every filter.
        Dim drState As clsRalbetoDrState = Nothing

        Try

            'Assemble the WHERE statement
            Dim oParam As SqlClient.SqlParameter
            ' Holds one "[column] = @name" term per parameter; the terms are joined with AND, so a
            ' row must satisfy all of them.
            Dim aWhere As New List(Of String)

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' An empty array adds no WHERE clause, and the first row of the whole table comes
            ' back.
            For Each oParam In aspParams
                ' All names are checked before the connection opens, so a bad name fails without a
                ' round trip to the server.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & oParam.ParameterName)
                End If
                ' The column name is the parameter name with every leading and trailing '@'
                ' trimmed. For example, "@StateName" gives "[StateName] = @StateName". The
                ' parameter name must therefore also be a column name of the State table.
                aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            If aWhere.Count > 0 Then
                ' Example with @StateID and @StateName: "SELECT [StateID], [StateName] FROM
                ' [State] WHERE [StateID] = @StateID AND [StateName] = @StateName".
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' The caller's parameter objects join this command's collection. SqlClient
                    ' refuses a parameter that another command's collection already holds, so pass
                    ' new parameter objects on each call.
                    cmd.Parameters.AddRange(aspParams)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        Using dt As New clsRalbetoDtState
                            da.Fill(dt)

                            ' Isolate the requested record
                            If (dt.Rows.Count > 0) Then
                                ' Without an ORDER BY, the row taken here is not guaranteed when
                                ' several rows match.
                                drState = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' Rethrown as is, so a thread abort is not wrapped into an ApplicationException.
            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataRow: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return drState

    End Function
#End Region

#Region "GetDataRowLike(SQLParameter)"
    '********************************************************************************
    '* Method: GetDataRowLike
    '*
    '* Purpose: Get the first permissable row of the "State" table.
    '*          SQL "Like" will be used with SQLParameters whose value is a string.
    '*          SQL "=" clause will be used with other sql parameters.
    '*
    '* Inputs: SQLParameters to filter the select.
    '*
    '* Returns: The requested StateRow.
    '*
    '********************************************************************************
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrState

        ' Stays Nothing when no row matches every filter.
        Dim drState As clsRalbetoDrState = Nothing

        Try

            'Assemble the WHERE statement
            Dim oParam As SqlClient.SqlParameter
            Dim aWhere As New List(Of String)

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' With no parameters there is no WHERE clause, and the first row of the whole table is
            ' returned.
            For Each oParam In aspParams
                ' Names are checked before any connection opens.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & oParam.ParameterName)
                End If
                ' The test is on the value's runtime type. Only a String gets LIKE; DBNull,
                ' Nothing and every other type fall through to "=".
                If (TypeOf oParam.Value Is String) Then
                    ' The string reaches SQL Server as a pattern, so '%' and '_' inside it act as
                    ' wildcards. For example, "New%" matches every name starting with "New". A
                    ' value without wildcards matches much like "=".
                    aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    ' The column name is the parameter name with every leading and trailing '@'
                    ' trimmed, as in the exact-match overloads.
                    aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next

            If aWhere.Count > 0 Then
                ' Terms are joined with AND, so a row must satisfy every pattern and every
                ' equality.
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddRange(aspParams)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        Using dt As New clsRalbetoDtState
                            ' Without an ORDER BY, the row taken when several rows match a pattern
                            ' is not guaranteed.
                            da.Fill(dt)

                            ' Isolate the requested record
                            If (dt.Rows.Count > 0) Then
                                drState = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' Rethrown as is, so a thread abort is not wrapped into an ApplicationException.
            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataRow: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return drState

    End Function
#End Region

#Region "GetDataRow(ID)"
    '********************************************************************************
    '* Method: GetDataRow
    '*
    '* Purpose: Get the first permissable row of the "State" table.
    '*
    '* Inputs: intStateID: The "StateID" on the row to return.
    '*
    '* Returns: The requested StateRow.
    '*
    '********************************************************************************
    Friend Shared Function GetDataRow(ByVal intStateID As Integer) As clsRalbetoDrState

        ' Stays Nothing when no row has this StateID.
        Dim drState As clsRalbetoDrState = Nothing

        Try

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State] WHERE [StateID] = @StateID"

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' AddWithValue infers an int parameter from the Integer argument, matching the
                    ' fixed @StateID placeholder in the SELECT.
                    cmd.Parameters.AddWithValue("@StateID", intStateID)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        Using dt As New clsRalbetoDtState
                            da.Fill(dt)

                            ' Isolate the requested record
                            If (dt.Rows.Count > 0) Then
                                ' If more than one row shares the StateID, only the first returned
                                ' is kept.
                                drState = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataRow: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return drState

    End Function
#End Region

#Region "GetDataTable()"
    '********************************************************************************
    '* Method: GetDataTable
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: None
    '*
    '* Returns: The StateDataTable of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataTable() As clsRalbetoDtState

        ' Not wrapped in Using: the filled table passes to the caller, who then owns it and
        ' disposes it.
        Dim dt As clsRalbetoDtState

        Try

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        dt = New clsRalbetoDtState
                        ' An empty State table yields an empty table, never Nothing.
                        da.Fill(dt)

                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' Rethrown as is, so a thread abort is not wrapped into an ApplicationException.
            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return dt

    End Function
#End Region

#Region "GetDataTableSort()"
    '********************************************************************************
    '* Method: GetDataTableSort
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: None
    '*
    '* Returns: The StateDataTable of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtState

        ' Not wrapped in Using, because the caller receives and owns the table.
        Dim dt As clsRalbetoDtState

        ' CheckOrderBy runs inside this Try, so a rejected clause reaches the caller as the
        ' InnerException of the ApplicationException below.
        Try

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        dt = New clsRalbetoDtState
                        ' The server sorts the rows; the table keeps the order in which they
                        ' arrive.
                        da.Fill(dt)

                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return dt

    End Function
#End Region

#Region "GetDataTable(SQLParameter)"
    '********************************************************************************
    '* Method: GetDataTable
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: SQLParameters that filter the select
    '*
    '* Returns: The StateDataTable of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtState

        ' Not wrapped in Using, because the caller receives and owns the table.
        Dim dt As clsRalbetoDtState

        Try

            'Assemble the WHERE statement
            Dim oParam As SqlClient.SqlParameter
            Dim aWhere As New List(Of String)

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' A call with no arguments binds to the parameterless GetDataTable overload instead.
            ' An empty array passed explicitly skips the WHERE clause and returns every row.
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & oParam.ParameterName)
                End If
                ' "@StateID" becomes "[StateID] = @StateID". The trimmed name must be a column of
                ' the State table.
                aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' Pass new parameter objects on each call; SqlClient refuses a parameter that
                    ' another command's collection already holds.
                    cmd.Parameters.AddRange(aspParams)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        dt = New clsRalbetoDtState
                        da.Fill(dt)

                    End Using
                End Using

                ' The Using block closes the connection even when an exception skips this line.
                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return dt

    End Function
#End Region

#Region "GetDataTableSort(SQLParameter)"
    '********************************************************************************
    '* Method: GetDataTableSort
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: SQLParameters that filter the select
    '*
    '* Returns: The StateDataTable of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtState

        ' Not wrapped in Using, because the caller receives and owns the table.
        Dim dt As clsRalbetoDtState

        Try

            'Assemble the WHERE statement
            Dim oParam As SqlClient.SqlParameter
            Dim aWhere As New List(Of String)

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            For Each oParam In aspParams
                ' Names are checked before CheckOrderBy and before any connection opens.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & oParam.ParameterName)
                End If
                aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            ' SQL requires ORDER BY after WHERE, so it is appended last. The clause is checked
            ' here and throws inside the Try when rejected.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)


            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' Pass new parameter objects on each call; SqlClient refuses a parameter that
                    ' another command's collection already holds.
                    cmd.Parameters.AddRange(aspParams)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        dt = New clsRalbetoDtState
                        da.Fill(dt)

                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return dt

    End Function
#End Region

#Region "GetDataTableLike(SQLParameter)"
    '********************************************************************************
    '* Method: GetDataTableLike
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*          SQL "Like" will be used if the SQLParameter value is a string.
    '*          SQL "=" comparisons will be used for all other datatypes.
    '*
    '* Inputs: SQLParameters that filter the select
    '*
    '* Returns: The StateDataTable of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtState

        ' Not wrapped in Using, because the caller receives and owns the table.
        Dim dt As clsRalbetoDtState

        Try
            'Assemble the WHERE statement
            Dim oParam As SqlClient.SqlParameter
            Dim aWhere As New List(Of String)

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' An empty array adds no WHERE clause, and every row is returned.
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & oParam.ParameterName)
                End If

                'Add a where clause for this sql parameter.
                If (TypeOf oParam.Value Is String) Then
                    'Use a Like clause
                    aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    'Use a = clause
                    aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next

            If aWhere.Count > 0 Then
                ' Terms are joined with AND, so a row must satisfy every pattern and every
                ' equality.
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' Parameter values are sent separately from the SQL text; only their names
                    ' appear in the WHERE clause.
                    cmd.Parameters.AddRange(aspParams)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        dt = New clsRalbetoDtState
                        da.Fill(dt)

                    End Using
                End Using
                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return dt

    End Function
#End Region

#Region "GetDataTableLikeSort(SQLParameter)"
    '********************************************************************************
    '* Method: GetDataTableLikeSort
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*          SQL "Like" will be used if the SQLParameter value is a string.
    '*          SQL "=" comparisons will be used for all other datatypes.
    '*
    '* Inputs: SQLParameters that filter the select
    '*
    '* Returns: The StateDataTable of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtState

        ' Not wrapped in Using, because the caller receives and owns the table.
        Dim dt As clsRalbetoDtState

        Try
            'Assemble the WHERE statement
            Dim oParam As SqlClient.SqlParameter
            Dim aWhere As New List(Of String)

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' An empty array adds no WHERE clause, leaving only the ORDER BY.
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & oParam.ParameterName)
                End If

                'Add a where clause for this sql parameter.
                If (TypeOf oParam.Value Is String) Then
                    'Use a Like clause
                    aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    'Use a = clause
                    aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            ' Must come after the WHERE clause. A rejected clause throws inside the Try and
            ' arrives wrapped in an ApplicationException.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' Pass new parameter objects on each call; SqlClient refuses a parameter that
                    ' another command's collection already holds.
                    cmd.Parameters.AddRange(aspParams)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        dt = New clsRalbetoDtState
                        da.Fill(dt)

                    End Using
                End Using
                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return dt

    End Function
#End Region

#Region "GetDataTable (ID)"
    '********************************************************************************
    '* Method: GetDataTable
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: intStateID: The "StateID" on the row to return.
    '*
    '* Returns: The StateDataTable of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataTable(ByVal intStateID As Integer) As clsRalbetoDtState

        ' Not wrapped in Using, because the caller owns the returned table. It is empty, not
        ' Nothing, when no row has this StateID.
        Dim dt As clsRalbetoDtState

        Try

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State] WHERE [StateID] = @StateID"

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' AddWithValue infers an int parameter from the Integer argument.
                    cmd.Parameters.AddWithValue("@StateID", intStateID)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        dt = New clsRalbetoDtState
                        da.Fill(dt)

                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return dt

    End Function
#End Region

#Region "GetDataTableSort(ID)"
    '********************************************************************************
    '* Method: GetDataTableSort
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: intStateID: The "StateID" on the row to return.
    '*
    '* Returns: The StateDataTable of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intStateID As Integer) As clsRalbetoDtState

        ' Not wrapped in Using, because the caller receives and owns the table.
        Dim dt As clsRalbetoDtState

        ' A call with a String and an Integer binds here rather than to the ParamArray overload.
        ' The ORDER BY only matters when several rows share the StateID.
        Try

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State] WHERE [StateID] = @StateID ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' The parameter is added after the SQL text is built; the text already names
                    ' @StateID.
                    cmd.Parameters.AddWithValue("@StateID", intStateID)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        dt = New clsRalbetoDtState
                        da.Fill(dt)

                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return dt

    End Function
#End Region

#Region "GetDataSet"
    '********************************************************************************
    '* Method: GetDataSet
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: None
    '*
    '* Returns: The StateDataSet of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataSet() As clsRalbetoDsState

        ' Not wrapped in Using: the filled data set passes to the caller, who owns and disposes
        ' it.
        Dim ds As clsRalbetoDsState

        Try

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        ds = New clsRalbetoDsState
                        ' Rows go into the data set table named "State". If the data set has no
                        ' table by that name, Fill adds a new one, and the rows land there.
                        da.Fill(ds, "State")

                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        ' An empty State table yields a data set whose table holds no rows, never Nothing.
        Return ds

    End Function
#End Region

#Region "GetDataSetSort"
    '********************************************************************************
    '* Method: GetDataSetSort
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: None
    '*
    '* Returns: The StateDataSet of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsState

        ' Not wrapped in Using, because the caller receives and owns the data set.
        Dim ds As clsRalbetoDsState

        ' CheckOrderBy runs inside this Try, so a rejected clause arrives as the InnerException of
        ' the ApplicationException below.
        Try

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        ds = New clsRalbetoDsState
                        ' The table name must match the data set's State table, or the rows go
                        ' into a new table with this name.
                        da.Fill(ds, "State")

                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return ds

    End Function
#End Region

#Region "GetDataSet(SQLParameter)"
    '********************************************************************************
    '* Method: GetDataSet
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: SQLParameters that filter the select
    '*
    '* Returns: The StateDataSet of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState

        ' Not wrapped in Using, because the caller receives and owns the data set.
        Dim ds As clsRalbetoDsState

        Try

            'Assemble the WHERE statement
            Dim oParam As SqlClient.SqlParameter
            Dim aWhere As New List(Of String)

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' A call with no arguments binds to the parameterless GetDataSet overload. An empty
            ' array passed explicitly returns every row.
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & oParam.ParameterName)
                End If
                ' The column name is the parameter name with every leading and trailing '@'
                ' trimmed.
                aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' Pass new parameter objects on each call; SqlClient refuses a parameter that
                    ' another command's collection already holds.
                    cmd.Parameters.AddRange(aspParams)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        ds = New clsRalbetoDsState
                        ' Rows go into the table named "State", the same name the other data set
                        ' methods use.
                        da.Fill(ds, "State")

                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return ds

    End Function
#End Region

#Region "GetDataSetSort(SQLParameter)"
    '********************************************************************************
    '* Method: GetDataSetSort
    '*
    '* Purpose: Get the permissable rows of the "State" table.
    '*
    '* Inputs: SQLParameters that filter the select
    '*
    '* Returns: The StateDataSet of requested rows.
    '*
    '********************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState

        ' Not wrapped in Using, because the caller receives and owns the data set.
        Dim ds As clsRalbetoDsState

        Try

            'Assemble the WHERE statement
            Dim oParam As SqlClient.SqlParameter
            Dim aWhere As New List(Of String)

            'Create the SELECT statement
            Dim strSQL As String = "SELECT [StateID], [StateName] " & _
                                   "FROM [State]"

            ' Names are checked before CheckOrderBy and before any connection opens.
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & oParam.ParameterName)
                End If
                aWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            ' SQL requires ORDER BY after WHERE, so it is appended last. A rejected clause throws
            ' inside the Try and arrives wrapped.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the connection object.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open the connection
                conn.Open()

                ' Create the command object and add parameters
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    cmd.CommandTimeout = 15
                    ' Pass new parameter objects on each call; SqlClient refuses a parameter that
                    ' another command's collection already holds.
                    cmd.Parameters.AddRange(aspParams)

                    ' Create the data adapter
                    Using da As New SqlClient.SqlDataAdapter(cmd)

                        ' Create and fill the data table
                        ds = New clsRalbetoDsState
                        da.Fill(ds, "State")

                    End Using
                End Using

                conn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' Rethrown as is, so a thread abort is not wrapped into an ApplicationException.
            Throw

        Catch ex As Exception

            ' Error retrieving data, notify the user
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: " & _
                                           "Error retrieving data from table " & _
                                           """State"": " & ex.Message, ex)

        End Try

        Return ds

    End Function
#End Region

End Class
