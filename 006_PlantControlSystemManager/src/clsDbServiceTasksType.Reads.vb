Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbServiceTasksType

#Region " SQL checks "

    ''' <summary>
    ''' Checks that the ORDER BY column list contains only column names
    ''' with an optional ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Column list for 'ORDER BY' SQL statement</param>
    ''' <returns>the unchanged column list</returns>
    ''' <remarks></remarks>
    Private Shared Function CheckSqlOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' The list is split on commas, and each item is trimmed before matching, so spaces around
        ' the commas are allowed.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each item may be an optional qualifier ending in a dot, then a name, then an
            ' optional ASC or DESC. Brackets are optional, and IgnoreCase accepts "desc" as well
            ' as "DESC". For example, "[fldServiceTasksTypeDescription] desc,
            ' fldServiceTasksTypeID" passes. "LEN(x)", "a.b.c" and a trailing comma (which gives
            ' an empty item) all throw.
            If Not Regex.IsMatch(strItem.Trim(), "^(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                ' The message holds the whole list, not only the item that failed.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next
        ' The text is returned exactly as given, spacing included. Only its shape has been
        ' checked.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Checks that a parameter name is a plain SQL identifier.
    ''' </summary>
    ''' <param name="strName">Parameter name including the leading '@'</param>
    ''' <remarks></remarks>
    Private Shared Sub CheckSqlParameterName(ByVal strName As String)
        ' The name goes into the SQL text as a bracketed column name, so only word characters may
        ' follow the '@'. A ']', space, dot or quote could end the brackets or name another
        ' object, and any of them throws here. A null name makes Regex.IsMatch throw.
        If Not Regex.IsMatch(strName, "^@\w+$") Then
            Throw New ApplicationException("Invalid parameter name. " _
                & "Parameter: " & strName)
        End If
    End Sub

#End Region

#Region " GetDataTable - like sort "

    ''' <summary>
    ''' Returns all records of a table
    ''' and fills a DataBase like DataTable object
    ''' </summary>
    ''' <param name="strOrderBy">Column list for 'ORDER BY' SQL statement</param>
    ''' <param name="aspParams">Parameters for the WHERE clause</param>
    ''' <returns>filled DataBase like DataTable object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
            As clsDtServiceTasksType
        ' The checks on ORDER BY and parameter names run inside this Try. Their exceptions
        ' therefore reach the caller wrapped in the ApplicationException below, and the original
        ' is kept as InnerException.
        Try
            'Definitions
            Dim spParam As SqlClient.SqlParameter
            ' Conditions are collected in the same order as the ParamArray.
            Dim slstWhere As New List(Of String)
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]"

            'Add WHERE clause
            For Each spParam In aspParams
                ' This runs before CheckSqlParameterName, which also requires the '@', so that a
                ' missing '@' gets its own message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spParam.ParameterName)
                End If
                ' This check runs after the '@' test, so here it only rejects names with
                ' characters outside \w.
                CheckSqlParameterName(spParam.ParameterName)
                'For string parameter use LIKE statement, otherwise exact match (=)
                If TypeOf spParam.Value Is String Then
                    ' The column name is the parameter name with '@' trimmed, so each parameter
                    ' must be named after its column. For example,
                    ' "@fldServiceTasksTypeDescription" gives "[fldServiceTasksTypeDescription]
                    ' LIKE @fldServiceTasksTypeDescription". Only a value whose runtime type is
                    ' String gets LIKE. Nothing, DBNull, numbers and booleans get "=". The value
                    ' is sent unchanged, so any wildcards such as "%pump%" come from the caller.
                    slstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    slstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add WHERE clause to SQL statement
            If slstWhere.Count > 0 Then
                ' All conditions are joined with AND, in ParamArray order. For example, two
                ' parameters give "WHERE [a] LIKE @a AND [b] = @b". With an empty ParamArray no
                ' WHERE is added and every row is loaded.
                strSQL &= " WHERE " & Join(slstWhere.ToArray, " AND ")
            End If

            'Add ORDER BY clause to SQL statement
            strSQL &= " ORDER BY " & CheckSqlOrderBy(strOrderBy)

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before Fill. Fill leaves an already open connection
                ' open, so the Using block is what closes it.
                scConnection.Open()
                ' The CommandTimeout set below is in seconds. The value 30 is the same as the
                ' SqlCommand default.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataTable object
                        GetDataTableLikeSort = New clsDtServiceTasksType
                        ' When no rows match, the result is an empty typed table, not Nothing.
                        ' Each call returns a new table.
                        daAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                ' This line is skipped when an exception occurs. On that path the Using block
                ' still closes the connection.
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' The exception is rethrown unchanged so that the general handler below does not wrap
            ' it in an ApplicationException.
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Returns a record of the table
    ''' and returns a DataBase like DataTable object with 1 DataRow.
    ''' </summary>
    ''' <param name="lngfldServiceTasksTypeID">Record to bring back</param>
    ''' <returns>filled DataBase like DataTable object with 1 row</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable( _
            ByVal lngfldServiceTasksTypeID As Long) As clsDtServiceTasksType
        ' The filter is on a single id. AddWithValue with a Long sends the value as BigInt. When
        ' no row has that id, the table is empty.
        Try
            'Definitions
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout from constant
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataTable object
                        GetDataTable = New clsDtServiceTasksType
                        ' An unknown id leaves the table empty. No exception is raised for it.
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataTable - sort "

    ''' <summary>
    ''' Returns a record of the table
    ''' and returns a DataBase like DataTable object with 1 DataRow.
    ''' </summary>
    ''' <param name="strOrderBy">Column list for 'ORDER BY' SQL statement</param>
    ''' <param name="lngfldServiceTasksTypeID">Record to bring back</param>
    ''' <returns>filled DataBase like DataTable object with 1 row</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal lngfldServiceTasksTypeID As Long) As clsDtServiceTasksType
        ' The ORDER BY is checked while the SQL text is built. An invalid list therefore fails
        ' before any connection is opened, and the caller sees it wrapped in ApplicationException.
        Try
            'Definitions
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID" _
                & " ORDER BY " & CheckSqlOrderBy(strOrderBy)

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout from constant
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataTable object
                        GetDataTableSort = New clsDtServiceTasksType
                        daAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataSet "

    ''' <summary>
    ''' Returns all records of the table
    ''' and returns a DataSet object.
    ''' </summary>
    ''' <returns>filled DataSet object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet() As clsDsServiceTasksType
        Try
            'Definitions
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]"

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout from constant
                    scCommand.CommandTimeout = 30
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetDataSet = New clsDsServiceTasksType
                        ' Fill with a table name fills the table of that name in the typed set,
                        ' and creates it if it is absent. Any other name would put the rows in a
                        ' separate table.
                        daAdapter.Fill(GetDataSet, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataSet - sort "

    ''' <summary>
    ''' Returns all records of the table
    ''' and returns a DataSet object.
    ''' </summary>
    ''' <param name="strOrderBy">Column list for 'ORDER BY' SQL statement</param>
    ''' <returns>filled DataSet object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) _
            As clsDsServiceTasksType
        ' A call with only an ORDER BY string resolves to this overload and not to the ParamArray
        ' one. Visual Basic prefers the candidate that needs no ParamArray expansion.
        Try
            'Definitions
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]" _
                & " ORDER BY " & CheckSqlOrderBy(strOrderBy)

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout from constant
                    scCommand.CommandTimeout = 30
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetDataSetSort = New clsDsServiceTasksType
                        ' With no WHERE clause, every row of the table is loaded in the requested
                        ' order.
                        daAdapter.Fill(GetDataSetSort, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataSet - params "

    ''' <summary>
    ''' Returns all records of a table
    ''' and fills a DataBase like DataSet object
    ''' </summary>
    ''' <param name="aspParams">Parameters for the WHERE clause</param>
    ''' <returns>filled DataBase like DataSet object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
            As clsDsServiceTasksType
        ' A call with no arguments goes to GetDataSet(), and a single Long goes to the id
        ' overload. This overload is reached only with SqlParameter arguments.
        Try
            'Definitions
            Dim spParam As SqlClient.SqlParameter
            Dim slstWhere As New List(Of String)
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]"

            'Add WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spParam.ParameterName)
                End If
                CheckSqlParameterName(spParam.ParameterName)
                ' Every condition here uses "=", strings included, so '%' and '_' in a string
                ' value match literally and are not wildcards.
                slstWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add WHERE clause to SQL statement
            If slstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slstWhere.ToArray, " AND ")
            End If

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetDataSet = New clsDsServiceTasksType
                        daAdapter.Fill(GetDataSet, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataSet - params, sort "

    ''' <summary>
    ''' Returns all records of a table
    ''' and fills a DataBase like DataSet object
    ''' </summary>
    ''' <param name="strOrderBy">Column list for 'ORDER BY' SQL statement</param>
    ''' <param name="aspParams">Parameters for the WHERE clause</param>
    ''' <returns>filled DataBase like DataSet object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
            As clsDsServiceTasksType
        ' A string followed by a Long resolves to the (String, Long) overload that filters by id.
        ' This overload takes SqlParameter arguments only.
        Try
            'Definitions
            Dim spParam As SqlClient.SqlParameter
            Dim slstWhere As New List(Of String)
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]"

            'Add WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spParam.ParameterName)
                End If
                ' Same name rules as the other overloads. The conditions below are always exact
                ' matches.
                CheckSqlParameterName(spParam.ParameterName)
                slstWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add WHERE clause to SQL statement
            If slstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slstWhere.ToArray, " AND ")
            End If

            'Add ORDER BY clause to SQL statement
            strSQL &= " ORDER BY " & CheckSqlOrderBy(strOrderBy)

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetDataSetSort = New clsDsServiceTasksType
                        daAdapter.Fill(GetDataSetSort, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataSet - like, params "

    ''' <summary>
    ''' Returns all records of a table
    ''' and fills a DataBase like DataSet object
    ''' </summary>
    ''' <param name="aspParams">Parameters for the WHERE clause</param>
    ''' <returns>filled DataBase like DataSet object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
            As clsDsServiceTasksType
        ' String values are matched with LIKE and all other values with "=", as in
        ' GetDataTableLikeSort.
        Try
            'Definitions
            Dim spParam As SqlClient.SqlParameter
            Dim slstWhere As New List(Of String)
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]"

            'Add WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spParam.ParameterName)
                End If
                CheckSqlParameterName(spParam.ParameterName)
                'For string parameter use LIKE statement, otherwise exact match (=)
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any wildcards in the value. A string without '%' or '_'
                    ' matches the same rows as "=".
                    slstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    slstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add WHERE clause to SQL statement
            If slstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slstWhere.ToArray, " AND ")
            End If

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetDataSetLike = New clsDsServiceTasksType
                        daAdapter.Fill(GetDataSetLike, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataSet - like, sort, params "

    ''' <summary>
    ''' Returns all records of a table
    ''' and fills a DataBase like DataSet object
    ''' </summary>
    ''' <param name="strOrderBy">Column list for 'ORDER BY' SQL statement</param>
    ''' <param name="aspParams">Parameters for the WHERE clause</param>
    ''' <returns>filled DataBase like DataSet object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
            As clsDsServiceTasksType
        ' This combines the LIKE rule for string values with a checked ORDER BY that is added
        ' after the WHERE clause.
        Try
            'Definitions
            Dim spParam As SqlClient.SqlParameter
            Dim slstWhere As New List(Of String)
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]"

            'Add WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spParam.ParameterName)
                End If
                CheckSqlParameterName(spParam.ParameterName)
                'For string parameter use LIKE statement, otherwise exact match (=)
                If TypeOf spParam.Value Is String Then
                    slstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    slstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add WHERE clause to SQL statement
            If slstWhere.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY, which is appended next.
                strSQL &= " WHERE " & Join(slstWhere.ToArray, " AND ")
            End If

            'Add ORDER BY clause to SQL statement
            strSQL &= " ORDER BY " & CheckSqlOrderBy(strOrderBy)

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetDataSetLikeSort = New clsDsServiceTasksType
                        daAdapter.Fill(GetDataSetLikeSort, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataSet - pk "

    ''' <summary>
    ''' Returns a record of the table
    ''' and returns a DataSet object.
    ''' </summary>
    ''' <param name="lngfldServiceTasksTypeID">Record to bring back</param>
    ''' <returns>filled DataSet object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet( _
            ByVal lngfldServiceTasksTypeID As Long) As clsDsServiceTasksType
        ' This uses the same query and target table as GetRecord(Long). Only the error message
        ' prefix differs.
        Try
            'Definitions
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout from constant
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetDataSet = New clsDsServiceTasksType
                        daAdapter.Fill(GetDataSet, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataSet - pk, sort "

    ''' <summary>
    ''' Returns a record of the table
    ''' and returns a DataSet object.
    ''' </summary>
    ''' <param name="strOrderBy">Column list for 'ORDER BY' SQL statement</param>
    ''' <param name="lngfldServiceTasksTypeID">Record to bring back</param>
    ''' <returns>filled DataSet object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal lngfldServiceTasksTypeID As Long) As clsDsServiceTasksType
        ' The ORDER BY is applied to the rows that match a single id.
        Try
            'Definitions
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID" _
                & " ORDER BY " & CheckSqlOrderBy(strOrderBy)

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout from constant
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetDataSetSort = New clsDsServiceTasksType
                        daAdapter.Fill(GetDataSetSort, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetRecord "

    ''' <summary>
    ''' Returns a record of the table
    ''' and returns a DataBase like DataSet object with 1 DataTable.
    ''' </summary>
    ''' <param name="lngfldServiceTasksTypeID">Record to bring back.</param>
    ''' <returns>filled DataBase like DataSet object with 1 DataTable with 1 DataRow</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal lngfldServiceTasksTypeID As Long) _
            As clsDsServiceTasksType
        ' This runs the same query as GetDataSet(Long). The result is an empty table when the id
        ' is not found.
        Try
            'Definitions
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout from constant
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetRecord = New clsDsServiceTasksType
                        daAdapter.Fill(GetRecord, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetRecord: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetRecord - params "

    ''' <summary>
    ''' Returns a record of the table
    ''' and returns a DataBase like DataSet object with 1 DataTable.
    ''' </summary>
    ''' <param name="aspParams">Parameters for the WHERE clause.</param>
    ''' <returns>filled DataBase like DataSet object with 1 DataTable with 1 DataRow</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
            As clsDsServiceTasksType
        ' No row limit is applied, so every row that matches the parameters is loaded into the
        ' set.
        Try
            'Definitions
            Dim spParam As SqlClient.SqlParameter
            Dim slstWhere As New List(Of String)
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]"

            'Add WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spParam.ParameterName)
                End If
                CheckSqlParameterName(spParam.ParameterName)
                ' Every condition here uses "=". Use GetRecordLike for pattern matching on
                ' strings.
                slstWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add WHERE clause to SQL statement
            If slstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slstWhere.ToArray, " AND ")
            End If

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetRecord = New clsDsServiceTasksType
                        daAdapter.Fill(GetRecord, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetRecord: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetRecord - like, params "

    ''' <summary>
    ''' Returns a record of the table
    ''' and returns a DataBase like DataSet object with 1 DataTable.
    ''' </summary>
    ''' <param name="aspParams">Parameters for the WHERE clause.</param>
    ''' <returns>filled DataBase like DataSet object with 1 DataTable with 1 DataRow</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
            As clsDsServiceTasksType
        ' String values use LIKE and other values use "=". All matching rows are loaded.
        Try
            'Definitions
            Dim spParam As SqlClient.SqlParameter
            Dim slstWhere As New List(Of String)
            Dim strSQL As String

            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]"

            'Add WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                        & "Parameter: " & spParam.ParameterName)
                End If
                CheckSqlParameterName(spParam.ParameterName)
                'For string parameter use LIKE statement, otherwise exact match (=)
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any wildcards in the value. The value itself is never
                    ' part of the SQL text.
                    slstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    slstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add WHERE clause to SQL statement
            If slstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slstWhere.ToArray, " AND ")
            End If

            'Initialize connection and command object
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    'Set command timeout
                    scCommand.CommandTimeout = 30
                    'Add parameters
                    scCommand.Parameters.AddRange(aspParams)
                    'Execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        'Load data into DataSet object
                        GetRecordLike = New clsDsServiceTasksType
                        daAdapter.Fill(GetRecordLike, "ServiceTasksType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetRecord: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

#Region " GetDataRow "

    ''' <summary>
    ''' Returns a record of the table
    '''  and returns filled DataRow object.
    ''' </summary>
    ''' <param name="scConnection">The connection.</param>
    ''' <returns>filled DataRow object</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection) As clsDrServiceTasksType
        Dim strSQL As String
        ' The result stays Nothing when the table has no rows.
        GetDataRow = Nothing

        ' The connection belongs to the caller and is never opened, closed or disposed here. If it
        ' is closed, Fill opens it and closes it again afterwards.
        Try
            'Define SQL statement
            strSQL = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " _
                & "FROM [ServiceTasksType]"

            'Initialize connection and command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'Set command timeout from constant
                scCommand.CommandTimeout = 30
                'Execute query
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Load data into DataSet object
                    Using dtServiceTasksType As New clsDtServiceTasksType
                        ' The query has no WHERE clause, so every row of the table is loaded even
                        ' though only one is returned.
                        daAdapter.Fill(dtServiceTasksType)
                        If dtServiceTasksType.Rows.Count > 0 Then
                            ' Without an ORDER BY, row 0 is whichever row the server returns
                            ' first. The row is returned after the table's Using block has ended.
                            GetDataRow = DirectCast(dtServiceTasksType.Rows(0), clsDrServiceTasksType)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            'An error has occured, report to calling procedure
            Throw New ApplicationException("clsDbServiceTasksType.GetDataRow: " _
                & "Error retrieving data from table ""ServiceTasksType"": " _
                & exp.Message, exp)
        Finally
            'Cleanup if necessary
        End Try
    End Function

#End Region

End Class
