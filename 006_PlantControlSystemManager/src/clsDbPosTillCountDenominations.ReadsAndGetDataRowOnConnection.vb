Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosTillCountDenominations

#Region "Methods - Get Data"

#Region "GetDataTable"

    ''' <summary>
    ''' Matches on DenominationID alone. An ID with no row gives an empty table, not Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(intDenominationID As Integer) As clsDtPosTillCountDenominations
        'Purpose:	Returns a DataTable containing the requested data.
        'Inputs:	Required data argument(s) for retrieving the necessary data.
        'Returns:	A typed DataTable containing all of the matching data
        '			(empty if no records match).

        Dim dtADONetDataTable As clsDtPosTillCountDenominations

        Try
            'Define the SQL command to be used. The command text could be pulled from a stored
            'procedure (most likely), the database table itself, or could be an inline parameterized
            'query as shown below. When dealing with inline queries, always Use parameter substitution
            'when data values are used (see examples below).

            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                "FROM [PosTillCountDenominations] " &
                "WHERE [DenominationID] = @DenominationID"

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    ' CommandTimeout is in seconds, and 30 is also the ADO.NET default. A slower
                    ' query ends in a SqlException, which the handler below wraps.
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.Int from the Integer argument, so the
                    ' comparison stays numeric.
                    cmdToExecute.Parameters.AddWithValue("@DenominationID", intDenominationID)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        ' Fill matches result columns to the typed table's columns by name.
                        ' Renaming a column in the SELECT would leave the typed column empty.
                        dtADONetDataTable = New clsDtPosTillCountDenominations
                        adptADONetAdapter.Fill(dtADONetDataTable)
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                ' End Using also closes the connection, including when an exception is thrown.
                ' This call is not what closes the connection on failure.
                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped, keeping the original as InnerException; this includes
            ' a SqlException from Open or Fill and a command timeout. The ThreadAbortException
            ' handler comes first, and catch blocks are tested in order, so that exception passes
            ' through unwrapped.
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        ' Reached only after Fill has completed, because every exception above is rethrown. The
        ' variable is therefore always assigned here.
        Return dtADONetDataTable

    End Function

    ''' <summary>
    ''' Runs the GetDataTable query with an ORDER BY checked by SafeOrderBy. The SQL string is built
    ''' inside Try before the connection opens. A rejected sort string therefore never reaches the
    ''' database and comes back wrapped in an ApplicationException.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String,
    intDenominationID As Integer) As clsDtPosTillCountDenominations
        'Purpose:	Returns a DataTable containing the requested data.
        'Inputs:	Required data argument(s) for retrieving the necessary data.
        'Returns:	A typed DataTable containing all of the matching data
        '			(empty if no records match).

        Dim dtADONetDataTable As clsDtPosTillCountDenominations

        Try
            'Define the SQL command to be used. The command text could be pulled from a stored
            'procedure (most likely), the database table itself, or could be an inline parameterized
            'query as shown below. When dealing with inline queries, always Use parameter substitution
            'when data values are used (see examples below).

            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                "FROM [PosTillCountDenominations] " &
                "WHERE [DenominationID] = @DenominationID " &
                "ORDER BY " & SafeOrderBy(strOrderBy)

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@DenominationID", intDenominationID)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dtADONetDataTable = New clsDtPosTillCountDenominations
                        adptADONetAdapter.Fill(dtADONetDataTable)
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dtADONetDataTable

    End Function

#End Region 'GetDataTable

#Region "GetDataSet"

    ''' <summary>
    ''' Returns every row with no ORDER BY, so row order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsPosTillCountDenominations
        'Purpose: Returns all data from the PosTillCountDenominations table.
        'Inputs:	No inputs for the general procedure. Overloaded methods implement
        '			a full range of select capabilities by adding the needed arguments.
        'Returns:	A strongly typed DataSet containing the retrieved data.

        'Define the SQL command to be used. The command text could be pulled from a stored
        'procedure (most likely), the database table itself, or could be an inline parameterized
        'query as shown below. When dealing with inline queries, always Use parameter substitution
        'when data values are used (see examples below).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                "FROM [PosTillCountDenominations]"

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        ' Rows go into the DataSet table with this name. If the typed DataSet has
                        ' no table by that name, Fill creates a new untyped one instead, so the
                        ' name must match the typed table.
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns every row, sorted by the columns in strOrderBy. That text must pass SafeOrderBy or
    ''' the call fails before any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsPosTillCountDenominations
        'Purpose: Returns all data from the PosTillCountDenominations table.
        'Inputs:	No inputs for the general procedure. Overloaded methods implement
        '			a full range of select capabilities by adding the needed arguments.
        'Returns:	A strongly typed DataSet containing the retrieved data.

        'Define the SQL command to be used. The command text could be pulled from a stored
        'procedure (most likely), the database table itself, or could be an inline parameterized
        'query as shown below. When dealing with inline queries, always Use parameter substitution
        'when data values are used (see examples below).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                "FROM [PosTillCountDenominations] " &
                "ORDER BY " & SafeOrderBy(strOrderBy)

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Each parameter becomes an equality test on the column of the same name, and all tests must
    ''' hold. With no arguments this returns every row, like GetDataSet(). Passing Nothing as the
    ''' array makes the For Each fail, and that failure surfaces as an ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsPosTillCountDenominations
        'Purpose:	Returns a DataSet containing the requested data.
        'Inputs:	Optional arguments for comparing data values in a Where clause
        'Returns:	A strongly typed DataSet containing all of the matching data
        '			(empty if no records match).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            'Build a parameterized SQL Select statement, adding a Where clause only when parameters
            'are passed in.
            'Note that all values are passed as parameters (for example "@Description") to avoid
            'parsing and formatting them as they're concatenated into the command text (as was required
            'in classic ADO).

            Dim strSql As String, aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
                    "FROM [PosTillCountDenominations]"

            'Apply any parameters passed in to the Where clause
            For Each aspParam In aspParams
                ' Checked before any SQL is built, because the column name is taken from the text
                ' after '@'. A name such as "Name" fails here with a clear message instead of
                ' producing broken SQL.
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)
                ' The column name is the parameter name with the '@' stripped, so "@Name" becomes
                ' "[Name] = @Name", and each parameter must be named after a column of this table.
                ' Trim removes '@' from both ends of the name.
                lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter. With two
            ' parameters this gives "WHERE [Name] = @Name AND [Value] = @Value". With no
            ' parameters no WHERE clause is added and every row comes back.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter can
                    ' belong to only one parameter collection at a time, so a reused parameter
                    ' object makes a later call fail. Pass new parameter objects on each call.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Same filter as GetDataSet(ParamArray), with the result sorted by strOrderBy after
    ''' SafeOrderBy has checked it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) _
    As clsDsPosTillCountDenominations
        'Purpose:	Returns a DataSet containing the requested data.
        'Inputs:	Optional arguments for comparing data values in a Where clause
        'Returns:	A strongly typed DataSet containing all of the matching data
        '			(empty if no records match).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            'Build a parameterized SQL Select statement, adding a Where clause only when parameters
            'are passed in.
            'Note that all values are passed as parameters (for example "@Description") to avoid
            'parsing and formatting them as they're concatenated into the command text (as was required
            'in classic ADO).

            Dim strSql As String, aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                "FROM [PosTillCountDenominations]"

            'Apply any parameters passed in to the Where clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)
                lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' ORDER BY must follow the WHERE clause, so it is appended last. It is added even when
            ' there are no parameters.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameter objects passed in are attached here, so each must be new for
                    ' this call.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' String values match with LIKE and all other values with "=". All conditions are joined with
    ''' AND, and with no parameters every row comes back.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsPosTillCountDenominations
        'Purpose:	Returns a DataSet containing the requested data.
        'Inputs:	Optional arguments for comparing data values in a Where clause
        'Returns:	A strongly typed DataSet containing all of the matching data
        '			(empty if no records match).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            'Build a parameterized SQL Select statement, adding a Where clause only when parameters
            'are passed in. String values are compared with LIKE, all others with =.
            'Note that all values are passed as parameters (for example "@Description") to avoid
            'parsing and formatting them as they're concatenated into the command text (as was required
            'in classic ADO).

            Dim strSql As String, aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            'Apply any parameters passed in to the Where clause
            For Each aspParam In aspParams
                ' Needed before the column name is derived from the text after '@'.
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)
                ' Only values whose runtime type is String are compared with LIKE, so the caller
                ' supplies any wildcards. For example "%Note%" matches every Name containing
                ' "Note", and a string without % or _ acts as an equality test. A value of Nothing
                ' or DBNull.Value is not a String, so it gets "=", and that never matches a NULL
                ' column.
                If TypeOf aspParam.Value Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameter objects passed in are attached here, so each must be new for
                    ' this call.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Same filter as GetDataSetLike, with the result sorted by strOrderBy after SafeOrderBy has
    ''' checked it.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) _
    As clsDsPosTillCountDenominations
        'Purpose:	Returns a DataSet containing the requested data.
        'Inputs:	Optional arguments for comparing data values in a Where clause
        'Returns:	A strongly typed DataSet containing all of the matching data
        '			(empty if no records match).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            'Build a parameterized SQL Select statement, adding a Where clause only when parameters
            'are passed in. String values are compared with LIKE, all others with =.
            'Note that all values are passed as parameters (for example "@Description") to avoid
            'parsing and formatting them as they're concatenated into the command text (as was required
            'in classic ADO).

            Dim strSql As String, aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            'Apply any parameters passed in to the Where clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)
                ' Only runtime String values get LIKE. A String parameter with no wildcard behaves
                ' as an equality test.
                If TypeOf aspParam.Value Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' ORDER BY must follow the WHERE clause, so it is appended last. It is added even when
            ' there are no parameters.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameter objects passed in are attached here, so each must be new for
                    ' this call.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Runs the same query as GetRecord(Integer) and returns the same typed DataSet. An unknown ID
    ''' gives an empty DataSet, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(intDenominationID As Integer) As clsDsPosTillCountDenominations
        'Purpose:	Returns a DataSet containing the requested data.
        'Inputs:	Required data argument(s) for retrieving the necessary data.
        'Returns:	A strongly typed DataSet containing all of the matching data
        '			(empty if no records match).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            'Define the SQL command to be used. The command text could be pulled from a stored
            'procedure (most likely), the database table itself, or could be an inline parameterized
            'query as shown below. When dealing with inline queries, always Use parameter substitution
            'when data values are used (see examples below).

            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                "FROM [PosTillCountDenominations] " &
                "WHERE [DenominationID] = @DenominationID"

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@DenominationID", intDenominationID)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Same query as GetDataSet(Integer), with the result sorted by strOrderBy after SafeOrderBy
    ''' has checked it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, intDenominationID As Integer) _
    As clsDsPosTillCountDenominations
        'Purpose:	Returns a DataSet containing the requested data.
        'Inputs:	Required data argument(s) for retrieving the necessary data.
        'Returns:	A strongly typed DataSet containing all of the matching data
        '			(empty if no records match).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            'Define the SQL command to be used. The command text could be pulled from a stored
            'procedure (most likely), the database table itself, or could be an inline parameterized
            'query as shown below. When dealing with inline queries, always Use parameter substitution
            'when data values are used (see examples below).

            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                "FROM [PosTillCountDenominations] " &
                "WHERE [DenominationID] = @DenominationID " &
                "ORDER BY " & SafeOrderBy(strOrderBy)

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@DenominationID", intDenominationID)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

#End Region 'GetDataSet

#Region "GetRecord"

    ''' <summary>
    ''' Returns a DataSet, not a single row. It holds at most one row only if DenominationID is
    ''' unique in the table, and nothing here checks that.
    ''' </summary>
    Friend Shared Function GetRecord(intDenominationID As Integer) As clsDsPosTillCountDenominations
        'Purpose:	Returns a DataSet containing the requested data.
        'Inputs:	Required data argument(s) for retrieving the necessary data.
        'Returns:	A strongly typed DataSet containing all of the matching data
        '			(empty if no records match).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            'Define the SQL command to be used. The command text could be pulled from a stored
            'procedure (most likely), the database table itself, or could be an inline parameterized
            'query as shown below. When dealing with inline queries, always Use parameter substitution
            'when data values are used (see examples below).

            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                "FROM [PosTillCountDenominations] " &
                "WHERE [DenominationID] = @DenominationID"

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@DenominationID", intDenominationID)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetRecord: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Despite the name, this returns every row that matches all the equality tests, so the result
    ''' can hold many rows. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsPosTillCountDenominations
        'Purpose:	Returns a DataSet containing the requested data.
        'Inputs:	Optional arguments for comparing data values in a Where clause
        'Returns:	A strongly typed DataSet containing all of the matching data
        '			(empty if no records match).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            'Build a parameterized SQL Select statement, adding a Where clause only when parameters
            'are passed in.
            'Note that all values are passed as parameters (for example "@Description") to avoid
            'parsing and formatting them as they're concatenated into the command text (as was required
            'in classic ADO).

            Dim strSql As String, aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                    "FROM [PosTillCountDenominations]"

            'Apply any parameters passed in to the Where clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)
                lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameter objects passed in are attached here, so each must be new for
                    ' this call.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetRecord: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' String values match with LIKE and all other values with "=". Like GetRecord(ParamArray), it
    ''' can return many rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsPosTillCountDenominations
        'Purpose:	Returns a DataSet containing the requested data.
        'Inputs:	Optional arguments for comparing data values in a Where clause
        'Returns:	A strongly typed DataSet containing all of the matching data
        '			(empty if no records match).

        Dim dsDataSet As clsDsPosTillCountDenominations

        Try
            'Build a parameterized SQL Select statement, adding a Where clause only when parameters
            'are passed in. String values are compared with LIKE, all others with =.
            'Note that all values are passed as parameters (for example "@Description") to avoid
            'parsing and formatting them as they're concatenated into the command text (as was required
            'in classic ADO).

            Dim strSql As String, aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            'Apply any parameters passed in to the Where clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " &
                        "Parameter: " & aspParam.ParameterName)
                ' Only runtime String values get LIKE. Nothing and DBNull.Value fall through to
                ' "=", which never matches NULL.
                If TypeOf aspParam.Value Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Control all SQL interactions within Using statements to ensure that the connection
            'is closed and resources are released even if an error occurs - even if you define the
            'connection within the Try block and manage it with try/catch.

            Using cnADONetConnection As New SqlConnection(Connection.PcsConnectionString)
                cnADONetConnection.Open()

                'One of the primary benefits of ADO.Net over ADO classic (aside from better performance
                'due to disconnected data management) is the elimination of cursor and locking issues.
                'The default ADO.Net behavior is to perform non blocking, read only operations.

                Using cmdToExecute As New SqlCommand(strSql, cnADONetConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    'SqlDataAdapter.Fill automatically opens and closes the connection regardless of
                    'the initial state of the connection - as just stated here you don't have to call 
                    '.Open() on the connection before calling the Fill method, but I personally prefer
                    'to do so, mainly to assure myself that I know the state of the connection object
                    'at all times. Just don't call .Close() or .Dispose() on the connection object
                    'before the Fill method executes or you will get an error. 

                    Using adptADONetAdapter As New SqlDataAdapter(cmdToExecute)
                        dsDataSet = New clsDsPosTillCountDenominations()
                        adptADONetAdapter.Fill(dsDataSet, "PosTillCountDenominations")
                    End Using 'adptADONetAdapter

                End Using 'cmdToExecute

                cnADONetConnection.Close()

            End Using 'cnADONetConnection

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetRecord: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

#End Region 'GetRecord

#Region "GetDataRow"

    ''' <summary>
    ''' Runs on the caller's connection and never opens, closes or disposes it. If the connection is
    ''' closed, Fill opens it for this query and closes it again. There is no WHERE or ORDER BY, so
    ''' the returned row is whichever row the server sends first.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(scConnection As SqlConnection) As clsDrPosTillCountDenominations
        'Purpose:	Returns a DataRow containing the requested data.
        'Inputs:    A valid SQL connection that is used so that the call can be included within
        '           the scope of another transaction.
        'Returns:	A DataRow (typed - clsDrPosTillCountDenominations) containing the requested
        '			data or NOTHING if the query returns no records.

        Dim drDataRow As clsDrPosTillCountDenominations = Nothing

        Try
            'Create an SQL string for performing the select.

            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " &
                    "FROM [PosTillCountDenominations]"

            'Define the ADO.Net command object.

            Using cmdADONetCommand As New SqlCommand(strSql, scConnection)
                ' Uses the caller's connection in whatever state it is in. The 30-second limit
                ' applies to this query alone.
                cmdADONetCommand.CommandTimeout = 30

                'Execute the query using an ADO.Net data adapter.

                Using adptADONetAdapter As New SqlDataAdapter(cmdADONetCommand)
                    Using dtADONetDataTable As New clsDtPosTillCountDenominations()
                        adptADONetAdapter.Fill(dtADONetDataTable)

                        'Set the return data.

                        If dtADONetDataTable.Rows.Count > 0 Then
                            ' Only the first row is kept and any further rows are dropped. The
                            ' cast holds only if the typed table creates its rows as
                            ' clsDrPosTillCountDenominations.
                            drDataRow = DirectCast(dtADONetDataTable.Rows(0), clsDrPosTillCountDenominations)
                        End If
                    End Using 'dtADONetDataTable
                End Using 'adptADONetAdapter
            End Using 'cmdADONetCommand

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Filters like GetDataSet with "=" and AND, on the caller's connection. With an empty array
    ''' there is no WHERE clause, and the first row of the whole table comes back. When several rows
    ''' match, only one is returned, and without an ORDER BY which one is not defined.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(scConnection As SqlConnection,
    ParamArray aspParams() As SqlParameter) As clsDrPosTillCountDenominations
        'Purpose:	Returns a DataRow containing the requested data.
        'Inputs:    A valid SQL connection that is used so that the call can be included within
        '           the scope of another transaction.
        '           A required paremeter array providing a minimum of one parameter.
        'Returns:	A DataRow (typed - clsDrPosTillCountDenominations) containing the requested
        '			data or NOTHING if the query returns no records.

        Dim drDataRow As clsDrPosTillCountDenominations = Nothing

        Try
            'Include only parameters passed in thus building the where clause dynamically.

            Dim strSql As String, aspParam As SqlParameter, lstrWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"

            'Apply any parameters passed in to the Where clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                      aspParam.ParameterName)
                ' "@Value" becomes "[Value] = @Value". Conditions are joined with AND, so all of
                ' them must hold.
                lstrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Define the ADO.Net command object.

            Using cmdADONetCommand As New SqlCommand(strSql, scConnection)
                cmdADONetCommand.CommandTimeout = 30
                ' These are the caller's parameter objects, so the rule that a parameter belongs
                ' to only one collection applies here too.
                cmdADONetCommand.Parameters.AddRange(aspParams)

                'Execute the query using an ADO.Net data adapter.

                Using adptADONetAdapter As New SqlDataAdapter(cmdADONetCommand)
                    Using dtADONetDataTable As New clsDtPosTillCountDenominations()
                        adptADONetAdapter.Fill(dtADONetDataTable)

                        'Set the return data.

                        If dtADONetDataTable.Rows.Count > 0 Then
                            ' Returns Nothing when no row matches, so callers must test for
                            ' Nothing before using the row.
                            drDataRow = DirectCast(dtADONetDataTable.Rows(0), clsDrPosTillCountDenominations)
                        End If
                    End Using 'dtADONetDataTable
                End Using 'adptADONetAdapter
            End Using 'cmdADONetCommand

        Catch eThreadAbort As Threading.ThreadAbortException
            'Rethrow - not a real error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data" &
                " from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return drDataRow

    End Function

#End Region 'GetDataRow

#End Region 'Methods - Get Data

#Region "Helpers"

    ''' <summary>
    ''' Every sort method passes its text through here because the ORDER BY text is concatenated
    ''' into the SQL instead of being sent as a parameter. The text passes only if it is a
    ''' comma-separated list of the four column names. Each name may be wrapped in square brackets
    ''' and may be followed by ASC or DESC, and case is ignored. For example "Value DESC, [Name]"
    ''' and "sortindex asc" pass. "Name; DELETE", "Value DESC NULLS" and an empty string throw.
    ''' </summary>
    Private Shared Function SafeOrderBy(strOrderBy As String) As String
        'Only columns of this table, each optionally followed by ASC or DESC, may be used for sorting.
        Const strColumn As String = "\s*\[?(DenominationID|Name|Value|SortIndex)\]?(\s+(ASC|DESC))?\s*"

        ' The pattern is anchored at both ends so that a valid list cannot be followed by extra
        ' text. If the argument is Nothing, Regex.IsMatch throws ArgumentNullException instead of
        ' the ArgumentException below.
        If Not Regex.IsMatch(strOrderBy, "^" & strColumn & "(," & strColumn & ")*$", RegexOptions.IgnoreCase) Then
            Throw New ArgumentException("Invalid sort order: " & strOrderBy, "strOrderBy")
        End If

        ' The input comes back unchanged, with its spacing and brackets, so the server sorts
        ' exactly as the caller wrote it.
        Return strOrderBy
    End Function

#End Region 'Helpers

End Class
