Partial Friend NotInheritable Class clsDbServiceTasks

#Region "GetDataSet"

    'Returns a dataset containing ServiceTasks related to the parameter supplied
    Friend Shared Function GetDataSet(ByVal lngfldServiceTasksID As Long) As clsDsServiceTasks

        ' This is assigned only inside the Using blocks. Any failure before that reaches a catch
        ' that always throws, so the Return below is reached only with a filled dataset. Fill
        ' writes into the dataset table named ServiceTasks. A query that matches nothing leaves
        ' that table with no rows rather than returning Nothing.
        Dim dsServiceTasks As clsDsServiceTasks 'a local copy to be passed

        ' The connection comes from Connection.PcsConnectionString and is opened and closed within
        ' this method. The Using block closes it even when Fill throws, so the explicit Close
        ' further down matters only on success.
        Try 'Retrieving data from the table

            'ServiceTasks SELECT query
            Dim strSqlQuery As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            'Create Connection
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create command
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                    ' The timeout is in seconds. Keep it in line with the same setting in the
                    ' other methods of this class, which all use 30.
                    cmdSelect.CommandTimeout = 30

                    'Add parameters
                    cmdSelect.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                    'Create & fill dataadapter
                    Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                        'Dataset
                        dsServiceTasks = New clsDsServiceTasks

                        'Fill dataset
                        daServiceTasks.Fill(dsServiceTasks, "ServiceTasks")

                    End Using

                End Using

                'Close connection
                scConnection.Close()

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Ause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            ' The ThreadAbortException catch above must stay first. ThreadAbortException derives
            ' from Exception, so this catch would otherwise take it and wrap it. Every other
            ' failure, including a failed connection, query or fill, comes back as an
            ' ApplicationException naming the method and table, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the dataset
        Return dsServiceTasks

    End Function

#End Region

#Region "GetDataSetSort"

    'Returns a dataset containing ServiceTasks related to the parameters supplied
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldServiceTasksID As Long) As clsDsServiceTasks

        ' Like GetDataSet, this returns only after a successful fill, because both catches below
        ' always throw.
        Dim dsServiceTasks As clsDsServiceTasks 'a local copy to be passed

        ' The ORDER BY text is checked while the query string is built inside this Try. An invalid
        ' sort order is therefore thrown before any connection opens, and the general catch below
        ' wraps it again, so both messages appear in the text. Rows are filtered to the one ID
        ' first, so the sort only orders rows sharing that ID.
        Try 'Retrieving data from the table

            'ServiceTasks SELECT query
            Dim strSqlQuery As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID ORDER BY " & CheckOrderByServiceTasks(strOrderBy)

            'Create Connection
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create command (select)
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Add parameters
                    cmdSelect.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                    'Create & fill dataadapter
                    Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                        'Dataset
                        dsServiceTasks = New clsDsServiceTasks

                        'Fill dataset
                        daServiceTasks.Fill(dsServiceTasks, "ServiceTasks")

                    End Using

                End Using

                'Close connection
                scConnection.Close()

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Ause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the dataset
        Return dsServiceTasks

    End Function

    'Checks that an ORDER BY clause only names ServiceTasks columns with an optional direction
    Private Shared Function CheckOrderByServiceTasks(ByVal strOrderBy As String) As String

        ' One failing item rejects the whole sort order, and the exception message quotes the full
        ' text supplied.
        Dim strItem As String

        For Each strItem In Split(strOrderBy, ",")
            ' Each comma-separated item, once trimmed, must be one of the ten ServiceTasks
            ' columns. It may sit in square brackets and may be followed by ASC or DESC, and case
            ' is ignored. For example "fldServiceTasksPriority DESC, [fldServiceTasksID]" passes,
            ' while "LEN(fldServiceTasksNote)" or "fldServiceTasksID DESC NULLS" throws. An empty
            ' string, or a trailing comma as in "fldServiceTasksID,", leaves an empty item that
            ' fails the match, so a sort order can never be blank.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strItem.Trim, "^\[?(fldServiceTasksID|fldServiceTasksDescription|fldServiceTasksSchedule|fldServiceTasksExecuted|fldServiceTasksActive|fldServiceTasksDays|fldServiceTasksTypeID|fldServiceTasksPriority|fldServiceTasksNote|fldServiceTasksParameters)\]?(\s+(ASC|DESC))?$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Next

        ' The text is returned exactly as given, untrimmed. It reaches the query only after every
        ' item has matched, and callers append it straight after ORDER BY.
        Return strOrderBy

    End Function

#End Region

#Region "GetRecord"

    'Returns a dataset containing ServiceTasks related to the parameter supplied
    Friend Shared Function GetRecord(ByVal lngfldServiceTasksID As Long) As clsDsServiceTasks

        ' This runs the same single-ID query as GetDataSet. No matching ID gives an empty
        ' ServiceTasks table, not Nothing.
        Dim dsServiceTasks As clsDsServiceTasks 'a local copy to be passed

        Try 'Retrieving data from the table

            'ServiceTasks SELECT query
            Dim strSqlQuery As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            'Create Connection
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create command
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Add parameters
                    cmdSelect.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                    'Create & fill dataadapter
                    Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                        'Dataset
                        dsServiceTasks = New clsDsServiceTasks

                        'Fill dataset
                        daServiceTasks.Fill(dsServiceTasks, "ServiceTasks")

                    End Using

                End Using

                'Close connection
                scConnection.Close()

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Ause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetRecord: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the dataset
        Return dsServiceTasks

    End Function

    'Returns a dataset containing ServiceTasks related to the parameters supplied
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsServiceTasks

        ' Every parameter adds one = condition. Passing no parameters returns the whole table in
        ' one dataset.
        Dim dsServiceTasks As clsDsServiceTasks 'a local copy to be passed

        Try 'Retrieving data from the table

            'Build SQL query from params
            Dim strSqlQuery As String
            Dim lstWhereClause As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Hardcoded beginning of the query
            strSqlQuery = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            'Add filter parameters
            For Each spParam In aspParams

                'Check for parameters without a leading @ which indicates a programming error
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The column name is the parameter name with its '@' removed, so each parameter
                ' must be named after a ServiceTasks column. For example "@fldServiceTasksActive"
                ' becomes "[fldServiceTasksActive] = @fldServiceTasksActive". Trim also strips any
                ' trailing '@'. Conditions are joined with AND, so a row must match every
                ' parameter. With no parameters there is no WHERE and every row is returned. A
                ' Nothing entry in the array fails on ParameterName and comes back as the wrapped
                ' error below.
                lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next

            'Add where clause
            If lstWhereClause.Count > 0 Then strSqlQuery &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            'Create Connection
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create command
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                    ' The caller's parameter objects are attached to this command below. A
                    ' SqlParameter can belong to only one parameter collection, so each call needs
                    ' its own parameter objects and cannot reuse those passed to an earlier call.
                    ' The 30 second timeout is also the SqlCommand default.
                    cmdSelect.CommandTimeout = 30

                    'Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Create & fill dataadapter
                    Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                        'Dataset
                        dsServiceTasks = New clsDsServiceTasks

                        'Fill dataset
                        daServiceTasks.Fill(dsServiceTasks, "ServiceTasks")

                    End Using

                End Using

                'Close connection
                scConnection.Close()

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Cause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetRecord: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the dataset
        Return dsServiceTasks

    End Function

    'Returns a dataset containing ServiceTasks related to the parameters supplied
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsServiceTasks

        Dim dsServiceTasks As clsDsServiceTasks 'a local copy to be passed

        ' String values use LIKE and other values use =, as in GetDataTableLike, but the
        ' connection is opened here and closed by the Using block.
        Try 'Retrieving data from the table

            'Build SQL query from params
            Dim strSqlQuery As String
            Dim lstWhereClause As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Hardcoded beginning of the query
            strSqlQuery = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            'Add filter parameters
            For Each spParam In aspParams

                'Check for parameters without a leading @ which indicates a programming error
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Add to query (check for string params to see if we should use LIKE in the query)
                If TypeOf spParam.Value Is String Then
                    ' Only a value whose type is String becomes a LIKE test, so the caller
                    ' supplies the wildcards. For example "Pump%" matches values starting with
                    ' Pump, while "Pump" with no wildcard behaves like an exact match. Underscores
                    ' and square brackets in the value are read as pattern characters. Every other
                    ' value, DBNull included, is compared with =.
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add where clause
            If lstWhereClause.Count > 0 Then strSqlQuery &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            'Create Connection
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create command
                Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Create & fill dataadapter
                    Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                        'Dataset
                        dsServiceTasks = New clsDsServiceTasks

                        'Fill dataset
                        daServiceTasks.Fill(dsServiceTasks, "ServiceTasks")

                    End Using

                End Using

                'Close connection
                scConnection.Close()

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Cause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetRecord: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the dataset
        Return dsServiceTasks

    End Function

#End Region

#Region "GetDataRow"

    'Returns a clsDrServiceTasks containing the first ServiceTasks row in the table
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbServiceTasks.clsDrServiceTasks

        'Declare local objects
        Dim drServiceTasks As clsDbServiceTasks.clsDrServiceTasks = Nothing ' The DataRow that will be returned

        ' The caller owns the connection; this method never opens, closes or disposes it. If it is
        ' closed, Fill opens it for the query and closes it again; if it is open, it stays open.
        ' Only the first row is kept, and Nothing is returned when the table is empty. With no
        ' ORDER BY the server may return rows in any order, so which row comes first is not fixed
        ' when the table holds more than one.
        Try 'Retreive the DataRow

            'ServiceTasks SELECT query
            Dim strSqlQuery As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            'Create command (select)
            Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                'Specify timeout
                cmdSelect.CommandTimeout = 30

                'Create DataAdapter from sqlSelectCommand
                Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                    'Create DataTable
                    Using dtServiceTasks As clsDtServiceTasks = New clsDtServiceTasks

                        'Fill DataTable
                        daServiceTasks.Fill(dtServiceTasks)

                        'Retrieve the DataRow
                        If dtServiceTasks.Rows.Count > 0 Then drServiceTasks = dtServiceTasks.Rows(0)

                    End Using

                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Causeby Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            ' A Nothing result therefore always means no row was found; errors never yield Nothing
            ' but throw from here.
            Throw New ApplicationException("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the DataRow
        Return drServiceTasks

    End Function

    'Returns a clsDrServiceTasks containing ServiceTasks related to the filter supplied
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbServiceTasks.clsDrServiceTasks

        'Declare local objects
        Dim drServiceTasks As clsDbServiceTasks.clsDrServiceTasks = Nothing ' The DataRow that will be returned

        ' Filters are built exactly as in GetRecord, with = and AND. Only the first matching row
        ' is kept, and Nothing means no match. With no ORDER BY, the row chosen among several
        ' matches is not fixed. The connection belongs to the caller, as in the overload above.
        Try 'Retrieving data from the table

            'Build SQL query from params
            Dim strSqlQuery As String
            Dim lstWhereClause As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Hardcoded beginning of the query
            strSqlQuery = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            'Add filter parameters
            For Each spParam In aspParams

                'Check for parameters without a leading @ which indicates a programming error
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next

            'Add where clause
            If lstWhereClause.Count > 0 Then strSqlQuery &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            'Create command (select)
            Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                'Specify timeout
                cmdSelect.CommandTimeout = 30

                'Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                'Create DataAdapter from sqlSelectCommand
                Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                    'Create DataTable
                    Using dtServiceTasks As clsDtServiceTasks = New clsDtServiceTasks

                        'Fill DataTable
                        daServiceTasks.Fill(dtServiceTasks)

                        'Retrieve the DataRow
                        If dtServiceTasks.Rows.Count > 0 Then drServiceTasks = dtServiceTasks.Rows(0)

                    End Using

                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Cause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the DataRow
        Return drServiceTasks

    End Function

    'Returns a clsDrServiceTasks containing ServiceTasks related to the filter supplied
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbServiceTasks.clsDrServiceTasks

        'Declare local objects
        Dim drServiceTasks As clsDbServiceTasks.clsDrServiceTasks = Nothing ' The DataRow that will be returned

        ' String values use LIKE as in GetRecordLike, so a broad pattern can match many rows. Only
        ' the first is returned, in no fixed order.
        Try 'Retrieving data from the table

            'Build SQL query from params
            Dim strSqlQuery As String
            Dim lstWhereClause As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Hardcoded beginning of the query
            strSqlQuery = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            'Add filter parameters
            For Each spParam In aspParams

                'Check for parameters without a leading @ which indicates a programming error
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Add to query (check for string params to see if we should use LIKE in the query)
                If TypeOf spParam.Value Is String Then
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add where clause
            If lstWhereClause.Count > 0 Then strSqlQuery &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            'Create command (select)
            Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                'Specify timeout
                cmdSelect.CommandTimeout = 30

                'Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                'Create DataAdapter from sqlSelectCommand
                Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                    'Create DataTable
                    Using dtServiceTasks As clsDtServiceTasks = New clsDtServiceTasks

                        'Fill DataTable
                        daServiceTasks.Fill(dtServiceTasks)

                        'Retrieve the DataRow
                        If dtServiceTasks.Rows.Count > 0 Then drServiceTasks = dtServiceTasks.Rows(0)

                    End Using

                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Cause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the DataRow
        Return drServiceTasks

    End Function

    'Returns a clsDrServiceTasks containing ServiceTasks related to the filter supplied
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldServiceTasksID As Long) As clsDbServiceTasks.clsDrServiceTasks

        'Declare local objects
        Dim drServiceTasks As clsDbServiceTasks.clsDrServiceTasks = Nothing ' The DataRow that will be returned

        ' This returns the first row carrying this ID, or Nothing if there is none. The connection
        ' is used as supplied and left in the state it was in.
        Try 'Retreive the DataRow

            'ServiceTasks SELECT query
            Dim strSqlQuery As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            'Create command (select)
            Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                'Specify timeout
                cmdSelect.CommandTimeout = 30

                'Add parameters
                cmdSelect.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                'Create DataAdapter from sqlSelectCommand
                Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                    'Create DataTable
                    Using dtServiceTasks As clsDtServiceTasks = New clsDtServiceTasks

                        'Fill DataTable
                        daServiceTasks.Fill(dtServiceTasks)

                        'Retrieve the DataRow
                        If dtServiceTasks.Rows.Count > 0 Then drServiceTasks = dtServiceTasks.Rows(0)

                    End Using

                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Causeby Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the DataRow
        Return drServiceTasks

    End Function

#End Region

#Region "GetDataTable"

    'Returns a clsDtServiceTasks containing all rows in the table
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbServiceTasks.clsDtServiceTasks

        'Declare local objects
        Dim dtServiceTasks As clsDbServiceTasks.clsDtServiceTasks
        ' The table is created here and not disposed, so the caller owns it. A query with no rows
        ' returns an empty table, not Nothing. The connection is opened by Fill only if it was
        ' closed, and is never closed here if it was already open.
        Try 'Retrieving data from the table

            'ServiceTasks SELECT query
            Dim strSqlQuery As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            'Create command (select)
            Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                'Specify timeout
                cmdSelect.CommandTimeout = 30

                'Create DataAdapter from sqlSelectCommand
                Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                    'Create DataTable
                    dtServiceTasks = New clsDtServiceTasks

                    'Fill DataTable
                    daServiceTasks.Fill(dtServiceTasks)

                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Causeby Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the DataTable
        Return dtServiceTasks

    End Function

    'Returns a clsDtServiceTasks containing all rows in the table
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlClient.SqlConnection) As clsDbServiceTasks.clsDtServiceTasks

        'Declare local objects
        Dim dtServiceTasks As clsDbServiceTasks.clsDtServiceTasks
        ' All rows are returned in the requested order. The sort text is checked before the
        ' command is created, so an invalid order throws without touching the database.
        Try 'Retrieving data from the table

            'ServiceTasks SELECT query
            Dim strSqlQuery As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] ORDER BY " & CheckOrderByServiceTasks(strOrderBy)

            'Create command (select)
            Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                'Specify timeout
                cmdSelect.CommandTimeout = 30

                'Create DataAdapter from sqlSelectCommand
                Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                    'Create DataTable
                    dtServiceTasks = New clsDtServiceTasks

                    'Fill DataTable
                    daServiceTasks.Fill(dtServiceTasks)

                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Causeby Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the DataTable
        Return dtServiceTasks

    End Function

    'Returns a clsDtServiceTasks containing ServiceTasks related to the filter supplied
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection,
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                        As clsDbServiceTasks.clsDtServiceTasks

        'Declare local objects
        Dim dtServiceTasks As clsDbServiceTasks.clsDtServiceTasks
        ' Filters use = for every value, strings included, and are joined with AND. With no
        ' parameters every row is returned.
        Try 'Retrieving data from the table

            'Build SQL query from params
            Dim strSqlQuery As String
            Dim lstWhereClause As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Hardcoded beginning of the query
            strSqlQuery = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            'Add filter parameters
            For Each spParam In aspParams

                'Check for parameters without a leading @ which indicates a programming error
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next

            'Add where clause
            If lstWhereClause.Count > 0 Then strSqlQuery &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            'Create command (select)
            Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                'Specify timeout
                cmdSelect.CommandTimeout = 30

                'Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                'Create DataAdapter from sqlSelectCommand
                Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                    'Create DataTable
                    dtServiceTasks = New clsDtServiceTasks

                    'Fill DataTable
                    daServiceTasks.Fill(dtServiceTasks)

                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Cause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the DataTable
        Return dtServiceTasks

    End Function

    'Returns a clsDtServiceTasks containing ServiceTasks related to the filter supplied
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlClient.SqlConnection,
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbServiceTasks.clsDtServiceTasks

        'Declare local objects
        Dim dtServiceTasks As clsDbServiceTasks.clsDtServiceTasks
        ' The WHERE clause is built first and ORDER BY is appended after it, because SQL requires
        ' that order. The sort text is checked only after the parameter names, so a missing '@' is
        ' reported first.
        Try 'Retrieving data from the table

            'Build SQL query from params
            Dim strSqlQuery As String
            Dim lstWhereClause As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Hardcoded beginning of the query
            strSqlQuery = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            'Add filter parameters
            For Each spParam In aspParams

                'Check for parameters without a leading @ which indicates a programming error
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next

            'Add where clause
            If lstWhereClause.Count > 0 Then strSqlQuery &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            'Add Sort
            strSqlQuery &= " ORDER BY " & CheckOrderByServiceTasks(strOrderBy)

            'Create command (select)
            Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                'Specify timeout
                cmdSelect.CommandTimeout = 30

                'Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                'Create DataAdapter from sqlSelectCommand
                Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                    'Create DataTable
                    dtServiceTasks = New clsDtServiceTasks

                    'Fill DataTable
                    daServiceTasks.Fill(dtServiceTasks)

                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Cause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the DataTable
        Return dtServiceTasks

    End Function

    'Returns a clsDtServiceTasks containing ServiceTasks related to the filter supplied
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection,
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                            As clsDbServiceTasks.clsDtServiceTasks

        'Declare local objects
        Dim dtServiceTasks As clsDbServiceTasks.clsDtServiceTasks
        ' String values use LIKE and all other values use =, all joined with AND. The caller must
        ' add wildcards to widen a string match.
        Try 'Retrieving data from the table

            'Build SQL query from params
            Dim strSqlQuery As String
            Dim lstWhereClause As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            'Hardcoded beginning of the query
            strSqlQuery = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            'Add filter parameters
            For Each spParam In aspParams

                'Check for parameters without a leading @ which indicates a programming error
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Add to query (check for string params to see if we should use LIKE in the query)
                If TypeOf spParam.Value Is String Then
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add where clause
            If lstWhereClause.Count > 0 Then strSqlQuery &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            'Create command (select)
            Using cmdSelect As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlQuery, scConnection)

                'Specify timeout
                cmdSelect.CommandTimeout = 30

                'Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                'Create DataAdapter from sqlSelectCommand
                Using daServiceTasks As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdSelect)

                    'Create DataTable
                    dtServiceTasks = New clsDtServiceTasks

                    'Fill DataTable
                    daServiceTasks.Fill(dtServiceTasks)

                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException

            'Error occures because report is closing.
            'Exception is raised because of a call to response.end()
            'Cause by Response.End in oxite - CreateFile.aspx 

            Throw

        Catch exException As Exception

            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exException.Message, exException)

        End Try

        'Return the DataTable
        Return dtServiceTasks

    End Function

#End Region

End Class
