Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbServiceTasks

    ''' <summary>
    ''' Returns a clsDtServiceTasks containing the value(s) provided by the parameter(s) provided
    ''' </summary>
    ''' <param name="strOrderBy">Column for sorting</param>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="aspParams">SqlParameter(s) containing value(s) to search for</param>
    ''' <returns>clsDtServiceTasks containing the value(s) provided by the parameter(s) provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasks
        ' Builds a filtered and sorted query from the caller's parameters. strOrderBy is appended
        ' verbatim after ORDER BY, so it must be a complete sort expression such as
        ' "[fldServiceTasksPriority] DESC".
        Try
            'Declarations
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            ' Calling with no parameters gives an empty array, not Nothing, so the loop is
            ' skipped. A Nothing entry inside the array fails as soon as its name is read, and
            ' surfaces as the wrapped exception.
            Dim lstWhereClause As New System.Collections.Generic.List(Of String)

            '****  Retrieving the data  ****
            'Build the SQL string
            strSQL = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                     "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                     "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                     "FROM [ServiceTasks]"

            'Extend the SQL string if parameters were provided
            'Add the parameters if they exist
            For Each spParameter In aspParams
                'Check the parameter name
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                'Add the WHERE clause based on wheter the value is a string or not
                If TypeOf spParameter.Value Is String Then
                    ' The parameter name without its '@' is used as the column name, so each
                    ' parameter must be named after a real column. For example,
                    ' "@fldServiceTasksNote" gives "[fldServiceTasksNote] LIKE
                    ' @fldServiceTasksNote". Trim strips every leading and trailing '@', not only
                    ' the first one.
                    lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Every value that is not a String is compared with "=", and that includes
                    ' DBNull. Under SQL Server's default ANSI_NULLS setting, "= NULL" is never
                    ' true, so a DBNull value here matches no row.
                    lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            'Add the WHERE clause data
            If lstWhereClause.Count > 0 Then
                ' The conditions are joined with AND, so each extra parameter narrows the result.
                ' For example, @fldServiceTasksActive = True with @fldServiceTasksTypeID = 3 gives
                ' "WHERE [fldServiceTasksActive] = @fldServiceTasksActive AND
                ' [fldServiceTasksTypeID] = @fldServiceTasksTypeID". With no parameters the clause
                ' is left out and every row comes back.
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If
            'Add the ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds, the same as the SqlCommand default. A longer query
                ' fails with a SqlException that is wrapped below.
                cmdTmp.CommandTimeout = 30
                ' An SqlParameter can belong to only one command's parameter collection at a time.
                ' Each call therefore needs its own parameter objects. One still attached to
                ' another command throws here, and the error is wrapped below.
                cmdTmp.Parameters.AddRange(aspParams)

                ' Fill opens the connection if it is closed and closes it again when done. An
                ' already open connection is left open, so scConnection stays owned by the caller.
                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataTable
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataTableLikeSort = New clsDtServiceTasks
                    ' The new table is assigned before Fill, but any Fill failure is rethrown, so
                    ' a partly filled table is never returned.
                    daTmp.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            ' Every failure reaches the caller as an ApplicationException whose InnerException
            ' holds the cause. That includes the missing '@' check, which ends up nested one level
            ' deeper. The ThreadAbortException handler must stay above this one, or the abort
            ' would be wrapped too.
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtServiceTasks containing the value(s) provided by the parameter(s) provided
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="lngfldServiceTasksID">fldServiceTasksID value</param>
    ''' <returns>clsDtServiceTasks containing the value(s) provided by the parameter(s) provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal lngfldServiceTasksID As Long) As clsDtServiceTasks
        ' This is an exact lookup by ID. A Long sent through AddWithValue is typed as bigint. An
        ' ID with no row gives an empty table, never Nothing.
        Try
            'Build the SQL string
            Dim strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                                   "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                                   "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                                   "FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataTable
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataTable = New clsDtServiceTasks
                    daTmp.Fill(GetDataTable)
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtServiceTasks containing the value(s) provided by the parameter(s) provided
    ''' </summary>
    ''' <param name="strOrderBy">Column for sorting</param>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="lngfldServiceTasksID">fldServiceTasksID value</param>
    ''' <returns>clsDtServiceTasks containing the value(s) provided by the parameter(s) provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal lngfldServiceTasksID As Long) As clsDtServiceTasks
        ' Filters to a single ID and then sorts by strOrderBy, which is appended verbatim. The
        ' sort expression must still be valid even when only one row can match.
        Try
            'Build the SQL string
            Dim strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                                   "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                                   "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                                   "FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID " & _
                                   "ORDER BY " & OrderByTerm(strOrderBy)

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataTable
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataTableSort = New clsDtServiceTasks
                    daTmp.Fill(GetDataTableSort)
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns the entire ServiceTasks table
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <returns>clsDsServiceTasks containing the entire ServiceTasks table</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsServiceTasks
        ' Returns the whole table without filter or sort, so the row order is not fixed.
        Try
            'Build the SQL string
            Dim strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                                   "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                                   "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                                   "FROM [ServiceTasks]"

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataSet = New clsDsServiceTasks
                    ' Rows go to the dataset table named "ServiceTasks". A name matching no
                    ' existing table would make Fill add a new untyped table instead.
                    daTmp.Fill(GetDataSet, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns the entire ServiceTasks table
    ''' </summary>
    ''' <param name="strOrderBy">Column for sorting</param>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <returns>clsDsServiceTasks containing the entire ServiceTasks table</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsServiceTasks
        Try
            'Build the SQL string
            Dim strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                                   "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                                   "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                                   "FROM [ServiceTasks] " & _
                                   "ORDER BY " & OrderByTerm(strOrderBy)

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataSetSort = New clsDsServiceTasks
                    daTmp.Fill(GetDataSetSort, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDsServiceTasks containing the value(s) provided by the parameter(s) provided
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="aspParams">SqlParameter(s) containing value(s) to search for</param>
    ''' <returns>clsDsServiceTasks containing the value(s) provided by the parameter(s) provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        ' Every parameter is compared with "=", strings included. A '%' or '_' in a string value
        ' is therefore matched as a literal character, not as a wildcard.
        Try
            'Declarations
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstWhereClause As New System.Collections.Generic.List(Of String)

            '****  Retrieving the data  ****
            'Build the SQL string
            strSQL = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                     "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                     "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                     "FROM [ServiceTasks]"

            'Extend the SQL string if parameters were provided
            'Add the parameters if they exist
            For Each spParameter In aspParams
                'Check the parameter name
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                'Add the WHERE clause
                lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            'Add the WHERE clause data
            If lstWhereClause.Count > 0 Then
                ' Parameters are joined with AND. An empty array leaves the WHERE clause out and
                ' returns every row.
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                ' Each call needs fresh SqlParameter objects, because a parameter already in
                ' another command's collection throws here.
                cmdTmp.Parameters.AddRange(aspParams)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataSet = New clsDsServiceTasks
                    daTmp.Fill(GetDataSet, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDsServiceTasks containing the value(s) provided by the parameter(s) provided
    ''' </summary>
    ''' <param name="strOrderBy">Column for sorting</param>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="aspParams">SqlParameter(s) containing value(s) to search for</param>
    ''' <returns>clsDsServiceTasks containing the value(s) provided by the parameter(s) provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        ' Exact-match filtering as in GetDataSet, followed by ORDER BY strOrderBy.
        Try
            'Declarations
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstWhereClause As New System.Collections.Generic.List(Of String)

            '****  Retrieving the data  ****
            'Build the SQL string
            strSQL = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                     "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                     "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                     "FROM [ServiceTasks]"

            'Extend the SQL string if parameters were provided
            'Add the parameters if they exist
            For Each spParameter In aspParams
                'Check the parameter name
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                'Add the WHERE clause
                lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            'Add the WHERE clause data
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If
            'Add the ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddRange(aspParams)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataSetSort = New clsDsServiceTasks
                    daTmp.Fill(GetDataSetSort, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDsServiceTasks containing the value(s) provided by the parameter(s) provided
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="aspParams">SqlParameter(s) containing value(s) to search for</param>
    ''' <returns>clsDsServiceTasks containing the value(s) provided by the parameter(s) provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        ' Strings are matched with LIKE using the caller's own wildcards, and other values with
        ' "=". No sort is applied.
        Try
            'Declarations
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstWhereClause As New System.Collections.Generic.List(Of String)

            '****  Retrieving the data  ****
            'Build the SQL string
            strSQL = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                     "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                     "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                     "FROM [ServiceTasks]"

            'Extend the SQL string if parameters were provided
            'Add the parameters if they exist
            For Each spParameter In aspParams
                'Check the parameter name
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                'Add the WHERE clause based on wheter the value is a string or not
                If TypeOf spParameter.Value Is String Then
                    ' Only a String value takes LIKE, and no wildcards are added to it. "Pump%"
                    ' matches by prefix, while "Pump" matches only that exact text. Case
                    ' sensitivity follows the column's collation.
                    lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            'Add the WHERE clause data
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddRange(aspParams)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataSetLike = New clsDsServiceTasks
                    daTmp.Fill(GetDataSetLike, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDsServiceTasks containing the value(s) provided by the parameter(s) provided
    ''' </summary>
    ''' <param name="strOrderBy">Column for sorting</param>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="aspParams">SqlParameter(s) containing value(s) to search for</param>
    ''' <returns>clsDsServiceTasks containing the value(s) provided by the parameter(s) provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        ' Same filtering as GetDataSetLike, followed by ORDER BY strOrderBy.
        Try
            'Declarations
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstWhereClause As New System.Collections.Generic.List(Of String)

            '****  Retrieving the data  ****
            'Build the SQL string
            strSQL = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                     "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                     "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                     "FROM [ServiceTasks]"

            'Extend the SQL string if parameters were provided
            'Add the parameters if they exist
            For Each spParameter In aspParams
                'Check the parameter name
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                'Add the WHERE clause based on wheter the value is a string or not
                If TypeOf spParameter.Value Is String Then
                    lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            'Add the WHERE clause data
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If
            'Add the ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddRange(aspParams)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataSetLikeSort = New clsDsServiceTasks
                    daTmp.Fill(GetDataSetLikeSort, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDsServiceTasks containing the value(s) provided by the parameter(s) provided
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="lngfldServiceTasksID">fldServiceTasksID value</param>
    ''' <returns>clsDsServiceTasks containing the value(s) provided by the parameter(s) provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal lngfldServiceTasksID As Long) As clsDsServiceTasks
        ' Exact lookup by ID into the typed data set. An unmatched ID leaves the ServiceTasks
        ' table empty.
        Try
            'Build the SQL string
            Dim strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                                   "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                                   "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                                   "FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataSet = New clsDsServiceTasks
                    daTmp.Fill(GetDataSet, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDsServiceTasks containing the value(s) provided by the parameter(s) provided
    ''' </summary>
    ''' <param name="strOrderBy">Column for sorting</param>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="lngfldServiceTasksID">fldServiceTasksID value</param>
    ''' <returns>clsDsServiceTasks containing the value(s) provided by the parameter(s) provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal lngfldServiceTasksID As Long) As clsDsServiceTasks
        ' Lookup by ID followed by ORDER BY strOrderBy, which must be a valid sort expression.
        Try
            'Build the SQL string
            Dim strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                                   "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                                   "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                                   "FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID " & _
                                   "ORDER BY " & OrderByTerm(strOrderBy)

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetDataSetSort = New clsDsServiceTasks
                    daTmp.Fill(GetDataSetSort, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDsServiceTasks filtered by in parameters
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="lngfldServiceTasksID">fldServiceTasksID column</param>
    ''' <returns>clsDsServiceTasks filtered by in parameters</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal lngfldServiceTasksID As Long) As clsDsServiceTasks
        ' Runs the same query as GetDataSet by ID. The result is a data set whose table may hold
        ' no row, not a single record.
        Try
            'Build the SQL string
            Dim strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                                   "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                                   "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                                   "FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetRecord = New clsDsServiceTasks
                    daTmp.Fill(GetRecord, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetRecord: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDsServiceTasks filtered by in parameters
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="aspParams">SqlParameter(s) containing value(s) to search for</param>
    ''' <returns>clsDsServiceTasks filtered by in parameters</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        ' Every parameter is compared with "=", so several rows can come back. An empty array
        ' returns the whole table.
        Try
            'Declarations
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstWhereClause As New System.Collections.Generic.List(Of String)

            '****  Retrieving the data  ****
            'Build the SQL string
            strSQL = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                     "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                     "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                     "FROM [ServiceTasks]"

            'Extend the SQL string if parameters were provided
            'Add the parameters if they exist
            For Each spParameter In aspParams
                'Check the parameter name
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                'Add the WHERE clause
                lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            'Add the WHERE clause data
            If lstWhereClause.Count > 0 Then
                ' The conditions are joined with AND. With no parameters there is no WHERE clause.
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddRange(aspParams)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetRecord = New clsDsServiceTasks
                    daTmp.Fill(GetRecord, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetRecord: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDsServiceTasks filtered by like parameters
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database of ServiceTasks</param>
    ''' <param name="aspParams">SqlParameter(s) containing value(s) to search for</param>
    ''' <returns>clsDsServiceTasks filtered by like parameters</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        ' Strings are matched with LIKE and other values with "=". Several rows, or none, may come
        ' back.
        Try
            'Declarations
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstWhereClause As New System.Collections.Generic.List(Of String)

            '****  Retrieving the data  ****
            'Build the SQL string
            strSQL = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                     "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                     "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                     "FROM [ServiceTasks]"

            'Extend the SQL string if parameters were provided
            'Add the parameters if they exist
            For Each spParameter In aspParams
                'Check the parameter name
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                'Add the WHERE clause based on wheter the value is a string or not
                If TypeOf spParameter.Value Is String Then
                    ' The column name comes from the parameter name without its '@'. A String
                    ' value takes LIKE and keeps the caller's own wildcards.
                    lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            'Add the WHERE clause data
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection)
                cmdTmp.CommandTimeout = 30
                cmdTmp.Parameters.AddRange(aspParams)

                Using daTmp As New SqlDataAdapter(cmdTmp)
                    'Fill the DataSet
                    'All validation errors are resolved before the data is filled in the dataset.
                    GetRecordLike = New clsDsServiceTasks
                    daTmp.Fill(GetRecordLike, "ServiceTasks")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetRecord: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDrServiceTasks value based on the inputs provided
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to database containing the ServiceTasks table</param>
    ''' <returns>clsDrServiceTasks containing the row matching the inputs provided</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbServiceTasks.clsDrServiceTasks
        'Initialize variable to return
        GetDataRow = Nothing

        ' There is no WHERE clause, so the whole table is read and only the first row is kept.
        ' With no ORDER BY, which row comes first is not fixed. Nothing is returned when the table
        ' is empty. When the connection has a pending local transaction, stTransaction must be
        ' that transaction, or SqlCommand refuses to run. Nothing is accepted when there is none.
        Try
            'Build the SQL string
            Dim strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], " & _
                                   "[fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], " & _
                                   "[fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                                   "FROM [ServiceTasks]"

            'Make the call
            Using cmdTmp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTmp.CommandTimeout = 30

                'Fill a temporary DataTable
                Using daTmp As New SqlDataAdapter(cmdTmp)
                    ' The DirectCast relies on this typed table producing clsDrServiceTasks rows;
                    ' any other row type throws and is wrapped below. The returned row still
                    ' belongs to this table.
                    Using dtTmp As clsDbServiceTasks.clsDtServiceTasks = New clsDbServiceTasks.clsDtServiceTasks
                        'All validation errors are resolved before the data is filled in the dataset.
                        daTmp.Fill(dtTmp)

                        'Only accept a single row
                        If dtTmp.Rows.Count > 0 Then _
                            GetDataRow = DirectCast(dtTmp.Rows(0), clsDbServiceTasks.clsDrServiceTasks)
                    End Using
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'Do nothing here as the re-throw is handled by the calling method
            Throw
        Catch Exp As Exception
            ' The ThreadAbortException handler above keeps an abort from being wrapped. Every
            ' other failure arrives as an ApplicationException carrying the original as
            ' InnerException.
            Throw New ApplicationException("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " & Exp.Message, Exp)
        End Try
    End Function

End Class
