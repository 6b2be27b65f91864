Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsRalbetoDbLogType

#Region "Sort Validation"

    ''' <summary>
    ''' Make sure a sort expression only holds column names with an optional sort direction
    ''' </summary>
    ''' <param name="strOrderBy">Name of column for sorting</param>
    ''' <returns>The checked sort expression</returns>
    ''' <remarks></remarks>
    Private Shared Function ValidatedLogTypeOrderBy(ByVal strOrderBy As String) As String
        ' Accepts one or more comma-separated column names. Each name may have one qualifier
        ' and a dot in front, may sit in square brackets, and may be followed by ASC or DESC
        ' in any case. "fldLogTypeDescription desc, [LogType].[fldLogTypeID]" passes. A
        ' semicolon, quote, parenthesis, dash or a space inside brackets fails, because only
        ' word characters, brackets, dots, commas and whitespace fit the pattern. Null or
        ' empty skips the check and leaves the rows unsorted.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso _
           Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' Every caller calls this inside its own Try, so the caller sees an
            ' ApplicationException whose InnerException is this ArgumentException.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If

        ' The expression is returned unchanged, not normalised, so it goes into the SQL text
        ' exactly as the caller wrote it.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

#Region "Get Data -- Data Table"

    ''' <summary>
    ''' Return DataTable with specific data found in the table
    ''' </summary>
    ''' <returns>IDE Generated sorted dataTable</returns>
    ''' <param name="strOrderBy">Name of column for sorting</param>
    ''' <param name="intfldLogTypeID">Type: System.Int32</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intfldLogTypeID As Int32) As clsRalbetoDtLogType
        ' Returns the rows whose fldLogTypeID equals the given id, sorted by strOrderBy. An
        ' unknown id gives an empty table, not Nothing.
        Dim dtDataTable As clsRalbetoDtLogType

        Try
            ' The sort expression is checked while the string is built, before the connection
            ' is opened, so a rejected expression never reaches the server.
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID ORDER BY " & ValidatedLogTypeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    ' CommandTimeout is in seconds; 15 is half the SqlCommand default of 30. A
                    ' timeout raises SqlException, which the general handler below wraps.
                    scmdCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Int32 argument, matching the
                    ' integer id column.
                    scmdCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dtDataTable = New clsRalbetoDtLogType
                        ' Fill leaves an already open connection open, and the Using around
                        ' the connection closes it even when Fill throws.
                        sdaDataAdapter.Fill(dtDataTable)
                    End Using
                End Using

                ' Dispose at End Using also closes the connection, so the error path is
                ' covered as well.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' This handler must stay above Catch ex As Exception. Otherwise that handler would
            ' take the abort and wrap it in ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so
            ' the wrapped error still carries the server's text.
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        ' Reached only when Fill succeeded, so the table is always assigned here. On any
        ' failure the method throws instead of returning Nothing.
        Return dtDataTable
    End Function

#End Region

#Region "Get Data -- Data Set"

    ''' <summary>
    ''' Return DataSet with all data found in the table
    ''' </summary>
    ''' <returns>IDE Generated DataSet</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet() As clsRalbetoDsLogType
        ' Reads every row with no filter or sort, so the row order is whatever the server
        ' returns.
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        ' Fill loads into the data set's table named "LogType", creating one
                        ' if the data set has none by that name.
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Return DataSet with all data found in the table
    ''' </summary>
    ''' <returns>IDE Generated sorted dataSet</returns>
    ''' <param name="strOrderBy">Name of column for sorting</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsLogType
        ' Same full read as GetDataSet, with rows sorted by strOrderBy.
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] ORDER BY " & ValidatedLogTypeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Return DataSet with some data found in the table
    ''' </summary>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <returns>IDE Generated DataSet</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Exact-match filter built from the parameters. GetDataSetLike is the form that
        ' matches strings with LIKE.
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            ' Create list to hold the WHERE parts of the query
            Dim slWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Each parameter name doubles as the column name, so "@fldLogTypeActive" becomes
            ' "[fldLogTypeActive] = @fldLogTypeActive". Conditions are joined with AND, so a
            ' row must match every parameter. An empty array adds no WHERE and returns all
            ' rows.
            For Each myParam As SqlParameter In aspParams
                ' Make sure a parameter name was provided
                If Not myParam.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the general handler wraps it again. The
                    ' caller gets an outer ApplicationException with this one as
                    ' InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & myParam.ParameterName)
                ElseIf Not Regex.IsMatch(myParam.ParameterName, "^@\w+$") Then
                    ' Only word characters may follow the "@", so the name can go inside
                    ' brackets and serve as a parameter token without escaping. "@fld Active"
                    ' or "@a]b" is rejected here.
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & myParam.ParameterName)
                Else
                    ' Add field name and parameter name into list
                    slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] = " & myParam.ParameterName)
                End If
            Next

            ' Add Where statement if required
            If slWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", slWhere.ToArray)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15

                    'Add parameter collection to command object
                    scmdCommand.Parameters.AddRange(aspParams)

                    ' AddRange above attached the caller's SqlParameter objects to this
                    ' command's collection. ADO.NET refuses to add a parameter that already
                    ' belongs to another collection, so each call needs new SqlParameter
                    ' objects, not ones already passed to an earlier call.
                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Return DataSet with some data found in the table
    ''' </summary>
    ''' <param name="strOrderBy">Name of column for sorting</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <returns>IDE Generated sorted dataSet</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Exact-match filter as in GetDataSet, then sorted. Parameter names are checked before
        ' the sort expression.
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            ' Create list to hold the WHERE parts of the query
            Dim slWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each myParam As SqlParameter In aspParams
                ' Make sure a parameter name was provided
                If Not myParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & myParam.ParameterName)
                ElseIf Not Regex.IsMatch(myParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & myParam.ParameterName)
                Else
                    ' Add field name and parameter name into list
                    slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] = " & myParam.ParameterName)
                End If
            Next

            ' Add Where statement if required
            If slWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", slWhere.ToArray)
            ' ORDER BY must follow the optional WHERE, as SQL requires that clause order. The
            ' sort check runs here, after every parameter name has passed its own check.
            strSQL &= " ORDER BY " & ValidatedLogTypeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15

                    'Add parameter collection to command object
                    scmdCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Return DataSet with some data found in the table
    ''' </summary>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <returns>IDE Generated DataSet</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Same as GetDataSet with parameters, except string values are matched with LIKE
        ' instead of "=".
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            ' Create list to hold the WHERE parts of the query
            Dim slWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            ' Only a String Value switches the condition to LIKE. The value is used as given,
            ' so the caller supplies any % or _ wildcards; without them LIKE compares the
            ' whole value. Any other type, including DBNull and Nothing, uses "=", and "=
            ' NULL" matches no row under SQL Server's default null handling.
            For Each myParam As SqlParameter In aspParams
                ' Make sure a parameter name was provided
                If Not myParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & myParam.ParameterName)
                ElseIf Not Regex.IsMatch(myParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & myParam.ParameterName)
                Else
                    ' If parameter is string then use Like syntax
                    If TypeOf myParam.Value Is String Then
                        ' Add field name and parameter name into list
                        slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] LIKE " & myParam.ParameterName)
                    Else
                        ' Add field name and parameter name into list
                        slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] = " & myParam.ParameterName)
                    End If
                End If
            Next

            ' Add Where statement if required
            If slWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", slWhere.ToArray)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15

                    'Add parameter collection to command object
                    scmdCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Return DataSet with some data found in the table
    ''' </summary>
    ''' <param name="strOrderBy">Name of column for sorting</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <returns>IDE Generated sorted dataSet</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' LIKE filter as in GetDataSetLike, followed by the ORDER BY from strOrderBy.
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            ' Create list to hold the WHERE parts of the query
            Dim slWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each myParam As SqlParameter In aspParams
                ' Make sure a parameter name was provided
                If Not myParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & myParam.ParameterName)
                ElseIf Not Regex.IsMatch(myParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & myParam.ParameterName)
                Else
                    ' If parameter is string then use Like syntax
                    If TypeOf myParam.Value Is String Then
                        ' Add field name and parameter name into list
                        slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] LIKE " & myParam.ParameterName)
                    Else
                        ' Add field name and parameter name into list
                        slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] = " & myParam.ParameterName)
                    End If
                End If
            Next

            ' Add Where statement if required
            If slWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", slWhere.ToArray)
            ' Same clause order as the exact-match sort: WHERE first, then ORDER BY.
            strSQL &= " ORDER BY " & ValidatedLogTypeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15

                    'Add parameter collection to command object
                    scmdCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Return DataSet with specific data found in the table
    ''' </summary>
    ''' <returns>IDE Generated DataSet</returns>
    ''' <param name="intfldLogTypeID">Type: System.Int32</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal intfldLogTypeID As Int32) As clsRalbetoDsLogType
        ' Same query as GetRecord(Int32). No match gives an empty LogType table.
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Return DataSet with specific data found in the table
    ''' </summary>
    ''' <returns>IDE Generated sorted dataSet</returns>
    ''' <param name="strOrderBy">Name of column for sorting</param>
    ''' <param name="intfldLogTypeID">Type: System.Int32</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intfldLogTypeID As Int32) As clsRalbetoDsLogType
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            ' The sort check runs before the connection opens, as in GetDataTableSort.
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID ORDER BY " & ValidatedLogTypeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

#End Region

#Region "Get Record"

    ''' <summary>
    ''' Return DataSet with all data found in the table for a given key column value
    ''' </summary>
    ''' <param name="intfldLogTypeID">Type: System.Int32</param>
    ''' <returns>IDE Generated DataSet</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal intfldLogTypeID As Int32) As clsRalbetoDsLogType
        ' Returns a data set, not a single row. An unknown id gives an empty LogType table,
        ' not Nothing.
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Return DataSet with some data found in the table
    ''' </summary>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <returns>IDE Generated DataSet</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Exact-match filter on every parameter. The result may hold several rows, or none.
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            ' Create list to hold the WHERE parts of the query
            Dim slWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each myParam As SqlParameter In aspParams
                ' Make sure a parameter name was provided
                If Not myParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & myParam.ParameterName)
                ElseIf Not Regex.IsMatch(myParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & myParam.ParameterName)
                Else
                    ' Add field name and parameter name into list
                    slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] = " & myParam.ParameterName)
                End If
            Next

            ' Add Where statement if required
            If slWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", slWhere.ToArray)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15

                    'Add parameter collection to command object
                    scmdCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Return DataSet with some data found in the table
    ''' </summary>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <returns>IDE Generated DataSet</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' LIKE filter for string values and "=" for all others, the same rules as
        ' GetDataSetLike.
        Dim dsDataSet As clsRalbetoDsLogType

        Try
            ' Create list to hold the WHERE parts of the query
            Dim slWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each myParam As SqlParameter In aspParams
                ' Make sure a parameter name was provided
                If Not myParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & myParam.ParameterName)
                ElseIf Not Regex.IsMatch(myParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & myParam.ParameterName)
                Else
                    ' If parameter is string then use Like syntax
                    If TypeOf myParam.Value Is String Then
                        ' Add field name and parameter name into list
                        slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] LIKE " & myParam.ParameterName)
                    Else
                        ' Add field name and parameter name into list
                        slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] = " & myParam.ParameterName)
                    End If
                End If
            Next

            ' Add Where statement if required
            If slWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", slWhere.ToArray)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15

                    'Add parameter collection to command object
                    scmdCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                        'Load the table and fill with data
                        dsDataSet = New clsRalbetoDsLogType
                        sdaDataAdapter.Fill(dsDataSet, "LogType")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

#End Region

#Region "Get Data Row"

    ''' <summary>
    ''' Get first data row of a given connection
    ''' </summary>
    ''' <returns>IDE generated data table row</returns>
    ''' <param name="scConnection">Connection to be used</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrLogType
        ' Uses the caller's connection and never opens, closes or disposes it here. Fill opens
        ' a closed connection for the call and closes it afterwards, and leaves an open one
        ' open, so the caller keeps ownership. Returns Nothing when the table has no rows.
        Dim drDataRow As clsRalbetoDrLogType = Nothing

        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15

                ' Every row is fetched but only the first is kept. With no ORDER BY, which row
                ' comes first is up to the server. The DirectCast relies on the typed table
                ' producing clsRalbetoDrLogType rows.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                    'Load the table and fill with data
                    Using dtDataTable As New clsRalbetoDtLogType
                        'Fill table with all records
                        sdaDataAdapter.Fill(dtDataTable)
                        'return first row in table
                        If dtDataTable.Rows.Count > 0 Then drDataRow = DirectCast(dtDataTable.Rows(0), clsRalbetoDrLogType)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Get first data row of a given connection and parameter collection
    ''' </summary>
    ''' <returns>IDE generated data table row</returns>
    ''' <param name="scConnection">Connection to be used</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrLogType
        ' Exact-match filter on the caller's connection. With several matches, only the first
        ' row returned is kept; with none, the result is Nothing.
        Dim drDataRow As clsRalbetoDrLogType = Nothing

        Try
            ' Create list to hold the WHERE parts of the query
            Dim slWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each myParam As SqlParameter In aspParams
                ' Make sure a parameter name was provided
                If Not myParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & myParam.ParameterName)
                ElseIf Not Regex.IsMatch(myParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & myParam.ParameterName)
                Else
                    ' Add field name and parameter name into list
                    slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] = " & myParam.ParameterName)
                End If
            Next

            ' Add Where statement if required
            If slWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", slWhere.ToArray)

            ' No Using around the connection here: it belongs to the caller and must stay
            ' usable after this returns.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15

                'Add parameter collection to command object
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                    'Load the table and fill with data
                    Using dtDataTable As New clsRalbetoDtLogType
                        'Fill table with all records
                        sdaDataAdapter.Fill(dtDataTable)
                        'return first row in table
                        If dtDataTable.Rows.Count > 0 Then drDataRow = DirectCast(dtDataTable.Rows(0), clsRalbetoDrLogType)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Get first data row of a given connection and parameter collection
    ''' </summary>
    ''' <returns>IDE generated data table row</returns>
    ''' <param name="scConnection">Connection to be used</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrLogType
        ' LIKE variant on the caller's connection. A value such as "Start%" matches every
        ' description beginning with Start, and only the first such row is returned.
        Dim drDataRow As clsRalbetoDrLogType = Nothing

        Try
            ' Create list to hold the WHERE parts of the query
            Dim slWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each myParam As SqlParameter In aspParams
                ' Make sure a parameter name was provided
                If Not myParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & myParam.ParameterName)
                ElseIf Not Regex.IsMatch(myParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & myParam.ParameterName)
                Else
                    ' If parameter is string then use Like syntax
                    If TypeOf myParam.Value Is String Then
                        ' Add field name and parameter name into list
                        slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] LIKE " & myParam.ParameterName)
                    Else
                        ' Add field name and parameter name into list
                        slWhere.Add("[" & myParam.ParameterName.Trim(CChar("@")) & "] = " & myParam.ParameterName)
                    End If
                End If
            Next

            ' Add Where statement if required
            If slWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", slWhere.ToArray)

            ' The parameters are attached to this command, so the same SqlParameter objects
            ' cannot be passed to a later call.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15

                'Add parameter collection to command object
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                    'Load the table and fill with data
                    Using dtDataTable As New clsRalbetoDtLogType
                        'Fill table with all records
                        sdaDataAdapter.Fill(dtDataTable)
                        'return first row in table
                        If dtDataTable.Rows.Count > 0 Then drDataRow = DirectCast(dtDataTable.Rows(0), clsRalbetoDrLogType)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Get first data row of a given connection and key column value
    ''' </summary>
    ''' <returns>IDE generated data table row</returns>
    ''' <param name="scConnection">Connection to be used</param>
    ''' <param name="intfldLogTypeID">Type: System.Int32</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal intfldLogTypeID As Int32) As clsRalbetoDrLogType
        ' Filters on the single id passed in. Returns the first row with that id, or Nothing
        ' when no row has it.
        Dim drDataRow As clsRalbetoDrLogType = Nothing

        Try
            ' The id goes in as a parameter, never into the SQL text, so any Int32, including
            ' zero or a negative value, simply finds no row when absent.
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
                    'Load the table and fill with data
                    Using dtDataTable As New clsRalbetoDtLogType
                        'Fill table with all records
                        sdaDataAdapter.Fill(dtDataTable)
                        'return first row in table
                        If dtDataTable.Rows.Count > 0 Then drDataRow = DirectCast(dtDataTable.Rows(0), clsRalbetoDrLogType)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataRow: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

#End Region

End Class
