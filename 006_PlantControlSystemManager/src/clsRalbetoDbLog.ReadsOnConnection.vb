' Reads rows of the SQL Server table Log over a connection the caller supplies and returns them as
' one typed row, a typed table or a typed data set. Each method builds a SELECT of the same five
' columns. It may add a WHERE clause built from the names of the SqlParameter objects passed in,
' using equality, or LIKE for string values in the Like variants. It may also add an ORDER BY list
' that CheckOrderByClause screens first. The query then runs through a SqlDataAdapter with a
' 15-second timeout. The methods share no state: each creates and disposes its own command and
' adapter, the connection stays with the caller, and any failure other than a thread abort is
' rethrown as an ApplicationException that carries the original as its inner exception.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbLog

#Region "Select"

    ''' <summary>
    '''  Select a row in the Log Table.
    '''  </summary>
    ''' <param name="scConnection">SQL Server Connection</param>
    ''' <param name="aspParams">SQL Parameters used in the WHERE statement. The parameter name will be used as the column name and the value for WHERE claus.</param>
    ''' <returns>clsRalbetoDrLog</returns>
    ''' <remarks>Limited to 1 row. Use clsRalbetoDbLog.GetDataTable for list of values or rows</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrLog
        ' Stays Nothing when no row matches, so callers must test for Nothing; an empty result
        ' raises no exception.
        GetDataRow = Nothing
        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            ' Holds one "[column] = @name" fragment per parameter, which are later joined with
            ' AND.
            Dim strParamStatements As New List(Of String)

            ' Every query in this class selects these same five columns, so a change to the Log
            ' schema means editing each copy.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"

            'Parse WHERE params passed in
            For Each aspParam In aspParams
                ' The parameter name also serves as the column name, so "@fldLogTypeID" filters on
                ' [fldLogTypeID]. The exception thrown here is caught by the Catch below and
                ' wrapped again, so the caller finds this message in the inner exception.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name. For example, @fldLogTypeID = 3 and
                ' @EmployeeID = 7 give " WHERE [fldLogTypeID] = @fldLogTypeID AND [EmployeeID] =
                ' @EmployeeID". Only the values travel as parameters; the column name comes
                ' straight from the parameter name.
                strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters the WHERE is left out and the whole table is read, so the row
            ' returned is whichever one comes first, in no set order, since there is no ORDER BY.
            If strParamStatements.Count > 0 Then
                strSql &= " WHERE " & Join(strParamStatements.ToArray, " AND ")
            End If

            'Fill row
            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                ' The timeout is in seconds; a query that runs longer raises a SqlException, which
                ' the Catch below wraps.
                cmd.CommandTimeout = 15
                'depends on the sqlparam passed-in object, assume the value datatype is right
                cmd.Parameters.AddRange(aspParams)
                ' Fill opens the connection if it is closed and closes it again afterwards; an
                ' already open connection is left open, so its state is unchanged for the caller.
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDtLog
                        da.Fill(dt)
                        ' Every matching row is fetched from the server but only the first is
                        ' kept, so filter on a unique column when one particular row is wanted.
                        If dt.Rows.Count > 0 Then
                            ' The cast requires clsRalbetoDtLog to create its rows as clsRalbetoDrLog.
                            ' Otherwise it throws InvalidCastException, which is wrapped
                            ' below.
                            GetDataRow = CType(dt.Rows(0), clsRalbetoDrLog)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not disguised as a data error by the
            ' handler below.
            Throw
        Catch ex As Exception
            ' The message names the method and table, and ex is kept as InnerException, so the
            ' SqlException number and text stay available to whoever logs it.
            Throw New ApplicationException("clsRalbetoDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the parameter-array GetDataRow, except that parameters holding a String value are
    ''' compared with LIKE. The caller's value must therefore carry its own wildcards, because none
    ''' are added.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrLog
        GetDataRowLike = Nothing
        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim strParamStatements As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"

            'Parse WHERE params passed in
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' TypeOf Nothing Is String is False, and DBNull is not a String, so null values
                ' and all non-strings fall to "=". For example, @fldLogDescription = "%valve%"
                ' gives "[fldLogDescription] LIKE @fldLogDescription", which matches any
                ' description containing "valve"; a value without % or _ acts much like equality.
                If TypeOf aspParam.Value Is String Then
                    strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' A NULL value compared with = matches no rows under SQL Server's default
                    ' ANSI_NULLS setting, so passing DBNull here returns Nothing.
                    strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If strParamStatements.Count > 0 Then
                strSql &= " WHERE " & Join(strParamStatements.ToArray, " AND ")
            End If

            'Fill row
            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                'depends on the sqlparam passed-in object, assume the value datatype is right
                cmd.Parameters.AddRange(aspParams)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDtLog
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' As in GetDataRow, this cast depends on clsRalbetoDtLog creating its
                            ' rows as clsRalbetoDrLog, and only the first match is returned.
                            GetDataRowLike = CType(dt.Rows(0), clsRalbetoDrLog)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one row by its fldLogID and needs no name checks, because the SQL text is fixed and
    ''' the key is the only input.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldLogID As Long) As clsRalbetoDrLog
        GetDataRow = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            'Fill row
            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                ' AddWithValue takes the SQL type from the Long value, which gives a bigint
                ' parameter.
                cmd.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDtLog
                        da.Fill(dt)
                        ' If more than one row carries this ID, only the first is returned; if
                        ' none does, the result stays Nothing.
                        If dt.Rows.Count > 0 Then
                            GetDataRow = CType(dt.Rows(0), clsRalbetoDrLog)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole Log table with no filter and no order. An empty table, not Nothing, comes
    ''' back when Log holds no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDtLog
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"
            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    ' The function's own return variable is created and then filled in place, so
                    ' on success the caller gets the same instance Fill wrote into.
                    GetDataTable = New clsRalbetoDtLog
                    da.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Column names cannot be sent as SQL parameters, so the ORDER BY text is spliced into the
    ''' statement and is screened by CheckOrderByClause first.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDtLog
        Try
            Dim strSql As String
            ' CheckOrderByClause runs while the string is being built, inside the Try, so a
            ' rejected sort list reaches the caller as the inner exception of the wrapped
            ' ApplicationException.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log] ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataTableSort = New clsRalbetoDtLog
                    da.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row that matches all the parameters, using the same WHERE construction as the
    ''' parameter-array GetDataRow; no parameters means the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtLog

        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim strParamStatements As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"

            'Parse WHERE params passed in
            For Each aspParam In aspParams
                ' The same '@' rule applies: a name without it stops the query before anything is
                ' sent to the server.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Each parameter adds one equality test, and all of them must hold, because the
                ' fragments are joined with AND.
                strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If strParamStatements.Count > 0 Then
                strSql &= " WHERE " & Join(strParamStatements.ToArray, " AND ")
            End If

            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                'depends on the sqlparam passed-in object, assume the value datatype is right
                cmd.Parameters.AddRange(aspParams)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    ' Rows are added to this new table; when nothing matches, the caller gets an
                    ' empty table rather than Nothing.
                    GetDataTable = New clsRalbetoDtLog
                    da.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Visual Basic requires a ParamArray to be the last parameter, so the sort list comes first in
    ''' this signature.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtLog

        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim strParamStatements As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"

            'Parse WHERE params passed in
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If strParamStatements.Count > 0 Then
                ' WHERE has to come before ORDER BY in the statement, which is why the filter is
                ' added first.
                strSql &= " WHERE " & Join(strParamStatements.ToArray, " AND ")
            End If
            ' For example, strOrderBy "fldLogDateTime DESC" with @EmployeeID = 7 gives "... FROM
            ' [Log] WHERE [EmployeeID] = @EmployeeID ORDER BY fldLogDateTime DESC".
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                'depends on the sqlparam passed-in object, assume the value datatype is right
                cmd.Parameters.AddRange(aspParams)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataTableSort = New clsRalbetoDtLog
                    da.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Table form of GetDataRowLike: string parameters filter with LIKE, the others with =, and
    ''' every matching row is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtLog

        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim strParamStatements As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"

            'Parse WHERE params passed in
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Mixed filters combine, so @fldLogDescription = "%alarm%" with @fldLogTypeID = 2
                ' gives "[fldLogDescription] LIKE @fldLogDescription AND [fldLogTypeID] =
                ' @fldLogTypeID".
                If TypeOf aspParam.Value Is String Then
                    strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If strParamStatements.Count > 0 Then
                strSql &= " WHERE " & Join(strParamStatements.ToArray, " AND ")
            End If

            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                'depends on the sqlparam passed-in object, assume the value datatype is right
                cmd.Parameters.AddRange(aspParams)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataTableLike = New clsRalbetoDtLog
                    da.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the screened ORDER BY of
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtLog

        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim strParamStatements As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"

            'Parse WHERE params passed in
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If strParamStatements.Count > 0 Then
                strSql &= " WHERE " & Join(strParamStatements.ToArray, " AND ")
            End If
            ' The sort list is appended only after the WHERE is complete, so the order of these
            ' two steps must not change.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                'depends on the sqlparam passed-in object, assume the value datatype is right
                cmd.Parameters.AddRange(aspParams)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataTableLikeSort = New clsRalbetoDtLog
                    da.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the Long overload of GetDataRow, this returns a table, which is empty when no row has
    ''' the given fldLogID, instead of Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldLogID As Long) As clsRalbetoDtLog
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataTable = New clsRalbetoDtLog
                    da.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters on the single key and still applies the caller's order; this only matters when more
    ''' than one row shares the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldLogID As Long) As clsRalbetoDtLog
        Try
            Dim strSql As String
            ' The sort list passes through CheckOrderByClause before it is joined to the fixed
            ' WHERE text.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataTableSort = New clsRalbetoDtLog
                    da.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole Log table inside a clsRalbetoDsLog data set instead of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDsLog
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"
            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataSet = New clsRalbetoDsLog
                    ' Fill with a table name puts the rows into the set's table named "Log" and
                    ' creates that table if the set has none by that name, so callers read them
                    ' through Tables("Log").
                    da.Fill(GetDataSet, "Log")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of GetDataTableSort: the whole table, ordered by the screened sort list.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDsLog
        Try
            Dim strSql As String
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log] ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataSetSort = New clsRalbetoDsLog
                    da.Fill(GetDataSetSort, "Log")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the filtered GetDataTable, using equality for every parameter.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsLog
        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim strParamStatements As New List(Of String)
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"

            'Parse WHERE params passed in
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The same name-to-column mapping is used as in GetDataRow, so each parameter name
                ' must match a column of Log.
                strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If strParamStatements.Count > 0 Then
                strSql &= " WHERE " & Join(strParamStatements.ToArray, " AND ")
            End If

            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                'depends on the sqlparam passed-in object, assume the value datatype is right
                cmd.Parameters.AddRange(aspParams)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataSet = New clsRalbetoDsLog
                    ' The filtered rows land in the "Log" table of the new data set; with no match
                    ' that table is present but empty.
                    da.Fill(GetDataSet, "Log")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the filtered, sorted table query; the sort list comes first because the
    ''' ParamArray must be last.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsLog
        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim strParamStatements As New List(Of String)
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"

            'Parse WHERE params passed in
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If strParamStatements.Count > 0 Then
                strSql &= " WHERE " & Join(strParamStatements.ToArray, " AND ")
            End If
            ' The ORDER BY is added after the optional WHERE, so the same text works whether or
            ' not any parameters were passed.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                'depends on the sqlparam passed-in object, assume the value datatype is right
                cmd.Parameters.AddRange(aspParams)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataSetSort = New clsRalbetoDsLog
                    da.Fill(GetDataSetSort, "Log")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of GetDataTableLike: string values use LIKE, all others use equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsLog
        Try
            Dim strSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim strParamStatements As New List(Of String)
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] FROM [Log]"

            'Parse WHERE params passed in
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The choice between LIKE and = depends on the runtime type of Value, not on the
                ' SqlDbType set on the parameter.
                If TypeOf aspParam.Value Is String Then
                    strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    strParamStatements.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If strParamStatements.Count > 0 Then
                strSql &= " WHERE " & Join(strParamStatements.ToArray, " AND ")
            End If

            Using cmd As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                'depends on the sqlparam passed-in object, assume the value datatype is right
                cmd.Parameters.AddRange(aspParams)
                Using da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                    GetDataSetLike = New clsRalbetoDsLog
                    da.Fill(GetDataSetLike, "Log")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''  Allows only column names, brackets, dots, commas and white space in an ORDER BY list.
    '''  </summary>
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' Only a comma-separated list of column names, each optionally followed by ASC or DESC,
        ' is allowed, so "fldLogID DESC" passes while quotes, semicolons, dashes, parentheses
        ' and further words fail.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The rejected text goes into the message, and the calling method's Catch wraps this
            ' exception in its own ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The text is returned unchanged, without trimming or quoting. Nothing or blank text
        ' leaves the rows unsorted.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
