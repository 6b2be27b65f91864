Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbLogType

#Region " Data Access Methods "

#Region " SELECT Methods "

    ''' <summary>
    '''     Get a list of all records in the LogType table.
    ''' </summary>
    ''' <returns>
    '''     A clsRalbetoDtLogType object containing all records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtLogType

        Try
            Dim strSQL As String
            ' This column list is repeated in every method. Keep all copies identical so tables
            ' and sets from any overload have the same columns.
            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType]"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                ' The limit is in seconds. A query running longer than 15 seconds fails with a
                ' timeout, which the Catch below wraps like any other error.
                scmCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' The result is created just before Fill. If the query fails, the wrapped
                    ' exception propagates and no partly filled table is returned.
                    GetDataTable = New clsRalbetoDtLogType
                    ' Fill opens the connection if it is closed and closes it again afterward; an
                    ' already open connection is left open. The connection belongs to the caller
                    ' and is not disposed here.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped into an ApplicationException
            ' by the next Catch. Callers can still see the abort type.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method name, including a rejected sort text
            ' or parameter name raised inside this Try. The original exception stays available as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a sorted list of all records in the LogType table.
    ''' </summary>
    ''' <returns>
    '''     A clsRalbetoDtLogType object containing all records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtLogType

        Try
            Dim strSQL As String
            ' The sort text is checked by SafeOrderBy before it is joined to the query.
            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType] " & _
                    "ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTableSort = New clsRalbetoDtLogType
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a filtered list of records from the LogType table
    '''     based on search parameters.
    ''' </summary>
    ''' <param name="aspParams">Search parameters used to filter the list.</param>
    ''' <returns>
    '''     A clsRalbetoDtLogType object containing all filtered records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDtLogType

        Try
            Dim strSQL As String
            Dim aand As New Generic.List(Of String)
            Dim spm As SqlParameter

            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType]"
            For Each spm In aspParams
                ' The same name serves as both the column (once stripped) and the placeholder.
                ' Without a leading '@' the placeholder would read as a column reference, so the
                ' whole call is refused before any SQL runs.
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                Else
                    ' The column name is the parameter name with its '@' removed, so every
                    ' parameter must be named after a LogType column. "@fldLogTypeActive" becomes
                    ' "[fldLogTypeActive] = @fldLogTypeActive". Trim removes '@' from both ends of
                    ' the name.
                    aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                End If
            Next
            If aand.Count > 0 Then
                ' With no parameters no WHERE is added and every row is returned. Two parameters
                ' give "WHERE [fldLogTypeActive] = @fldLogTypeActive AND [fldLogTypeID] =
                ' @fldLogTypeID", and a row must satisfy every condition.
                strSQL &= " WHERE " & Join(aand.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' A SqlParameter can belong to only one parameter collection at a time. Each call
                ' therefore needs parameter objects that have not been attached to an earlier
                ' command.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTable = New clsRalbetoDtLogType
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a sorted, filtered list of records from the LogType table
    '''     based on search parameters.
    ''' </summary>
    ''' <param name="aspParams">Search parameters used to filter the list.</param>
    ''' <returns>
    '''     A clsRalbetoDtLogType object containing all filtered records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDtLogType

        Try
            Dim strSQL As String
            Dim aand As New Generic.List(Of String)
            Dim spm As SqlParameter

            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType]"
            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                Else
                    ' Same column-from-name rule as the unsorted overload: the name without '@'
                    ' must be a LogType column.
                    aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                End If
            Next
            If aand.Count > 0 Then
                strSQL &= " WHERE " & Join(aand.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended only after the filter is
            ' complete. The sort text is checked by SafeOrderBy first.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' A parameter already attached to another command is refused, so pass fresh
                ' parameter objects on each call.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTableSort = New clsRalbetoDtLogType
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a filtered list of records from the LogType table
    '''     based on "like" search parameters.
    ''' </summary>
    ''' <param name="aspParams">Search parameters used to filter the list.</param>
    ''' <returns>
    '''     A clsRalbetoDtLogType object containing all filtered records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDtLogType

        Try
            Dim strSQL As String
            Dim aand As New Generic.List(Of String)
            Dim spm As SqlParameter

            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                Else
                    ' Only String values switch the test to LIKE, so any wildcards must come from
                    ' the caller's value. "@fldLogTypeDescription" = "Pump%" matches every
                    ' description starting with "Pump". Integer, Boolean and other values keep an
                    ' exact "=" match.
                    If TypeOf spm.Value Is String Then
                        aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spm.ParameterName)
                    Else
                        aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                    End If
                End If
            Next
            If aand.Count > 0 Then
                strSQL &= " WHERE " & Join(aand.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' A parameter already attached to another command is refused, so pass fresh
                ' parameter objects on each call.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTableLike = New clsRalbetoDtLogType
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a sorted, filtered list of records from the LogType table
    '''     based on "like" search parameters.
    ''' </summary>
    ''' <param name="aspParams">Search parameters used to filter the list.</param>
    ''' <returns>
    '''     A clsRalbetoDtLogType object containing all filtered records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDtLogType

        Try
            Dim strSQL As String
            Dim aand As New Generic.List(Of String)
            Dim spm As SqlParameter

            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                Else
                    ' As in GetDataTableLike, only String values use LIKE; other values match
                    ' exactly.
                    If TypeOf spm.Value Is String Then
                        aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spm.ParameterName)
                    Else
                        aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                    End If
                End If
            Next
            If aand.Count > 0 Then
                strSQL &= " WHERE " & Join(aand.ToArray, " AND ")
            End If

            ' ORDER BY must come after the WHERE clause built above.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTableLikeSort = New clsRalbetoDtLogType
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Gets a record from the LogType table by a(n) intfldLogTypeID.
    ''' </summary>
    ''' <param name="intfldLogTypeID">Value to match.</param>
    ''' <returns>
    '''     A clsRalbetoDtLogType object containing the matching record
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal intfldLogTypeID As Integer) As clsRalbetoDtLogType

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType] " & _
                    "WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' The ID is sent as a parameter, so the SQL text never depends on its value. An ID
                ' with no matching row yields an empty table, not an error.
                scmCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTable = New clsRalbetoDtLogType
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Gets a sorted record from the LogType table by a(n) intfldLogTypeID.
    ''' </summary>
    ''' <param name="intfldLogTypeID">Value to match.</param>
    ''' <returns>
    '''     A clsRalbetoDtLogType object containing the matching record
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                        ByVal intfldLogTypeID As Integer) As clsRalbetoDtLogType

        Try
            Dim strSQL As String
            ' The sort applies only to the rows that match the ID. The sort text is checked by
            ' SafeOrderBy before it joins the query.
            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType] " & _
                    "WHERE [fldLogTypeID] = @fldLogTypeID " & _
                    "ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTableSort = New clsRalbetoDtLogType
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a list of all records in the LogType table.
    ''' </summary>
    ''' <returns>
    '''     A clsRalbetoDsLogType object containing all records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsLogType

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType]"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsRalbetoDsLogType
                    ' The table name maps the rows into the typed set's LogType table. Without it
                    ' Fill would add a separate table named "Table".
                    sdaAdapter.Fill(GetDataSet, "LogType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a sorted list of all records in the LogType table.
    ''' </summary>
    ''' <returns>
    '''     A clsRalbetoDsLogType object containing all records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsLogType

        Try
            Dim strSQL As String
            ' The sort text is checked by SafeOrderBy before it is joined to the query.
            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType] " & _
                    "ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsRalbetoDsLogType
                    sdaAdapter.Fill(GetDataSetSort, "LogType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a filtered list of records from the LogType table
    '''     based on search parameters.
    ''' </summary>
    ''' <param name="aspParams">Search parameters used to filter the list.</param>
    ''' <returns>
    '''     A clsRalbetoDsLogType object containing all filtered records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDsLogType

        Try
            Dim strSQL As String
            Dim aand As New Generic.List(Of String)
            Dim spm As SqlParameter

            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType]"
            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                Else
                    ' The name without '@' becomes the column, so it must match a LogType column
                    ' exactly.
                    aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                End If
            Next
            If aand.Count > 0 Then
                strSQL &= " WHERE " & Join(aand.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' A parameter already attached to another command is refused, so pass fresh
                ' parameter objects on each call.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsRalbetoDsLogType
                    ' Naming the table keeps the rows in the typed set's LogType table instead of
                    ' a new "Table".
                    sdaAdapter.Fill(GetDataSet, "LogType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a sorted, filtered list of records from the LogType table
    '''     based on search parameters.
    ''' </summary>
    ''' <param name="aspParams">Search parameters used to filter the list.</param>
    ''' <returns>
    '''     A clsRalbetoDsLogType object containing all filtered records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDsLogType

        Try
            Dim strSQL As String
            Dim aand As New Generic.List(Of String)
            Dim spm As SqlParameter

            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType]"
            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                Else
                    ' The name without '@' becomes the column, so it must match a LogType column
                    ' exactly.
                    aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                End If
            Next
            If aand.Count > 0 Then
                strSQL &= " WHERE " & Join(aand.ToArray, " AND ")
            End If

            ' ORDER BY must come after the WHERE clause built above.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsRalbetoDsLogType
                    sdaAdapter.Fill(GetDataSetSort, "LogType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a filtered list of records from the LogType table
    '''     based on "like" search parameters.
    ''' </summary>
    ''' <param name="aspParams">Search parameters used to filter the list.</param>
    ''' <returns>
    '''     A clsRalbetoDsLogType object containing all filtered records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDsLogType

        Try
            Dim strSQL As String
            Dim aand As New Generic.List(Of String)
            Dim spm As SqlParameter

            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                Else
                    ' Only String values use LIKE, with wildcards supplied in the value; other
                    ' values match exactly.
                    If TypeOf spm.Value Is String Then
                        aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spm.ParameterName)
                    Else
                        aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                    End If
                End If
            Next
            If aand.Count > 0 Then
                strSQL &= " WHERE " & Join(aand.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetLike = New clsRalbetoDsLogType
                    ' Naming the table keeps the rows in the typed set's LogType table instead of
                    ' a new "Table".
                    sdaAdapter.Fill(GetDataSetLike, "LogType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Get a sorted, filtered list of records from the LogType table
    '''     based on "like" search parameters.
    ''' </summary>
    ''' <param name="aspParams">Search parameters used to filter the list.</param>
    ''' <returns>
    '''     A clsRalbetoDsLogType object containing all filtered records
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDsLogType

        Try
            Dim strSQL As String
            Dim aand As New Generic.List(Of String)
            Dim spm As SqlParameter

            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                     "FROM [LogType]"
            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                Else
                    ' Only String values use LIKE, with wildcards supplied in the value; other
                    ' values match exactly.
                    If TypeOf spm.Value Is String Then
                        aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spm.ParameterName)
                    Else
                        aand.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                    End If
                End If
            Next
            If aand.Count > 0 Then
                strSQL &= " WHERE " & Join(aand.ToArray, " AND ")
            End If

            ' ORDER BY must come after the WHERE clause built above.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetLikeSort = New clsRalbetoDsLogType
                    sdaAdapter.Fill(GetDataSetLikeSort, "LogType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Gets a record from the LogType table by a(n) intfldLogTypeID.
    ''' </summary>
    ''' <param name="intfldLogTypeID">Value to match.</param>
    ''' <returns>
    '''     A clsRalbetoDsLogType object containing the matching record
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                        ByVal intfldLogTypeID As Integer) As clsRalbetoDsLogType

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType] " & _
                    "WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' The ID is sent as a parameter; a missing ID gives an empty LogType table in the
                ' set.
                scmCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsRalbetoDsLogType
                    sdaAdapter.Fill(GetDataSet, "LogType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Gets a sorted record from the LogType table by a(n) intfldLogTypeID.
    ''' </summary>
    ''' <param name="intfldLogTypeID">Value to match.</param>
    ''' <returns>
    '''     A clsRalbetoDsLogType object containing the matching record
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                        ByVal intfldLogTypeID As Integer) As clsRalbetoDsLogType

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                    "FROM [LogType] " & _
                    "WHERE [fldLogTypeID] = @fldLogTypeID " & _
                    "ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' The ID is sent as a parameter; a missing ID gives an empty LogType table in the
                ' set.
                scmCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsRalbetoDsLogType
                    sdaAdapter.Fill(GetDataSetSort, "LogType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Gets a single record from the LogType table.
    ''' </summary>
    ''' <returns>
    '''     A clsRalbetoDsLogType object containing the matching record
    '''     in the LogType table.
    ''' </returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                        ByVal intfldLogTypeID As Integer) As clsRalbetoDsLogType

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldLogTypeID], " & _
                        "[fldLogTypeDescription], " & _
                        "[fldLogTypeActive] " & _
                     "FROM [LogType] " & _
                     "WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    GetRecord = New clsRalbetoDsLogType
                    ' Naming the table keeps the rows in the typed set's LogType table instead of
                    ' a new "Table".
                    sdaAdapter.Fill(GetRecord, "LogType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' GetRecord runs the same query as GetDataSet by ID; only the method name in this
            ' message differs.
            Throw New ApplicationException("clsRalbetoDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

    ''' <summary>
    '''     Accepts a sort expression made only of column names,
    '''     brackets, dots, commas and spaces (for ASC/DESC).
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' The sort text is spliced into the SQL rather than sent as a parameter, so only column
        ' names, each with an optional ASC or DESC, pass. "[fldLogTypeDescription] DESC,
        ' fldLogTypeID" passes; any quote, semicolon, parenthesis or dash fails. Nothing skips the
        ' check and leaves the rows unsorted.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' The text is returned unchanged and holds only column names, each with an optional ASC
        ' or DESC; Nothing or blank text becomes (SELECT NULL).
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
