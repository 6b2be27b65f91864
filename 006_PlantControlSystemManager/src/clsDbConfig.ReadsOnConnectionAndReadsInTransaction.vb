' Reads rows of the Config table (key, value and description) into typed ADO.NET containers,
' either on a bare SqlConnection or on one that carries an open SqlTransaction. Every method
' builds a SELECT over the same three columns and narrows it in one of three ways: by a key bound
' as a parameter, by caller-supplied SqlParameters turned into equality or LIKE tests, or not at
' all. A method may then append a checked ORDER BY and fills a clsDtConfig, clsDsConfig or single
' clsDrConfig through a SqlDataAdapter. Any failure other than a thread abort reaches the caller
' as an ApplicationException that names the method and keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbConfig

#Region " Get Data "

#Region " Get Data Table "

    ''' <summary>
    ''' Get a data table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal strfldConfigKey As String) _
                                        As clsDtConfig

        ' Everything, including building the SQL text, runs inside the Try, so any failure reaches
        ' the handlers below; a timeout or a missing table arrives as an ApplicationException
        ' whose InnerException is the original SqlException.
        Try

            ' The key travels as a bound parameter rather than pasted text, so a key containing a
            ' quote needs no escaping; an unknown key yields an empty table, not an error.
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            ' No transaction is given to this command, so the connection must not have a pending
            ' SqlTransaction; SqlClient refuses to run a command on such a connection unless that
            ' transaction is attached.
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' CommandTimeout counts seconds, so a query still running after 30 seconds is
                ' cancelled and raised as a SqlException, which the handler below wraps.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                ' Fill opens the connection if it is closed and closes it again afterwards, while
                ' an already open connection is left open, so callers may pass either state.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtConfig
                    sdaAdapter.Fill(dtDataTable)
                    ' Returning from inside the nested Using blocks still disposes the adapter and
                    ' the command first; only the filled table leaves the method, and the caller
                    ' owns it from then on.
                    Return dtDataTable

                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            ' The thread abort is rethrown unchanged ahead of the general handler, so an aborting
            ' thread is not disguised as a data error inside an ApplicationException.
            Throw
        Catch Ex As Exception
            ' Appending Ex.Message and passing Ex as the inner exception keeps the server's own
            ' error text and stack trace after wrapping.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a data table, sorted by the specified fields and order by direction..
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal strfldConfigKey As String) _
                                            As clsDtConfig

        ' The ORDER BY check below sits inside this Try, so its ArgumentException is caught by the
        ' general handler and reaches the caller wrapped in an ApplicationException rather than as
        ' an ArgumentException.
        Try

            ' The ORDER BY text is pasted into the SQL as written, so only column names, each
            ' with an optional ASC or DESC, are accepted. "[fldConfigKey] DESC,
            ' fldConfigValue" passes, but any quote, semicolon, parenthesis or dash is
            ' refused.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

            ' Only the key is bound as a parameter; the sort goes in as text through OrderByTerm,
            ' because SQL Server cannot bind column names or sort directions as parameters.
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE [fldConfigKey] = @fldConfigKey ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtConfig
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region " Get Data Sets "

#Region " All Records "

    ''' <summary>
    ''' Get a data set of all records.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) _
                                      As clsDsConfig

        Try

            ' No WHERE clause, so every row of Config is read into memory in one round trip.
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dsDataSet As New clsDsConfig
                    ' Naming "Config" as the source table makes Fill load the rows into the data
                    ' set's table of that name; without it the adapter would map the result to a
                    ' table called "Table".
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet

                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a data set of all records, sorted by the specified fields 
    '''     and order by direction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection) _
                                          As clsDsConfig

        Try

            ' The sort text is checked before any SQL or command exists, so a rejected string
            ' never reaches the server.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

            ' With no filter, ORDER BY follows FROM directly, e.g. "... FROM [Config] ORDER BY "
            ' plus whatever OrderByTerm returns for the checked text.
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet

                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a data set of records identified by the parameters.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) _
                                      As clsDsConfig

        Try

            ' Tests are collected first and joined afterwards, so AND appears only between tests,
            ' never before the first or after the last.
            Dim lstWHEREClauses As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            ' Each parameter both names a column and supplies its value: "@fldConfigValue" holding
            ' "On" becomes "[fldConfigValue] = @fldConfigValue", and two such parameters give
            ' "WHERE [fldConfigKey] = @fldConfigKey AND [fldConfigValue] = @fldConfigValue".
            For Each spParam As SqlParameter In aspParams
                ' The '@' must be present because the same name is reused as the SQL placeholder;
                ' a bare "fldConfigKey" is refused here before any command is built, and the
                ' refusal is wrapped by the handler below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so "@fldConfigKey" yields the
                ' bracketed column fldConfigKey.
                lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With an empty ParamArray the list stays empty, no WHERE is added, and the whole
            ' table comes back, just as from the parameterless GetDataSet.
            If lstWHEREClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWHEREClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects; a SqlParameter can
                ' belong to only one parameter collection at a time, so each instance passed in
                ' must not already be attached to another command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a data set of all records identified by the parameters, sorted 
    '''     by the specified fields and order by direction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsDsConfig

        Try

            ' The sort is validated before the WHERE clauses are built, so a bad sort fails
            ' without inspecting any parameter.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

            Dim lstWHEREClauses As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Column names come from the parameter names exactly as for the unsorted overload;
                ' only the values are bound.
                lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWHEREClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWHEREClauses.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in SQL, so it is appended last; one parameter
            ' "@fldConfigKey" gives "... FROM [Config] WHERE [fldConfigKey] = @fldConfigKey ORDER
            ' BY " followed by OrderByTerm's output.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a data set of records identified by the parameters.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) _
                                    As clsDsConfig

        Try

            ' Same clause building as GetDataSet with parameters, except the comparison operator
            ' depends on each value's type.
            Dim lstWHEREClauses As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator is picked from the runtime type of Value: a String gets LIKE, so
                ' the caller supplies the wildcards ("Pump%" matches every value starting with
                ' Pump), and a String with no % or _ matches much like equality. Anything else,
                ' including an Integer, Nothing or DBNull, gets "=".
                If TypeOf spParam.Value Is String Then
                    lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWHEREClauses.Count > 0 Then
                ' Mixed tests are ANDed in parameter order, e.g. "WHERE [fldConfigKey] LIKE
                ' @fldConfigKey AND [fldConfigValue] = @fldConfigValue".
                strSQL &= " WHERE " & Join(lstWHEREClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a data set of all records identified by the parameters, sorted 
    '''     by the specified fields and order by direction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDsConfig

        Try

            ' Validation comes first, as in the other sorted overloads, and a rejection is wrapped
            ' by the general handler.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

            Dim lstWHEREClauses As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value selects LIKE here just as in GetDataSetLike; only the trailing
                ' ORDER BY differs.
                If TypeOf spParam.Value Is String Then
                    lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWHEREClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWHEREClauses.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE, so a call with no parameters still produces a
            ' valid "FROM [Config] ORDER BY ..." statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region " Specific Record "

    ''' <summary>
    ''' Get a data set based on a specific record.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal strfldConfigKey As String) _
                                      As clsDsConfig

        Try

            ' Same key query as GetDataTable, but the rows land in the data set's Config table
            ' rather than a standalone table.
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so a String key is sent as
                ' a Unicode string parameter.
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet

                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function
    ''' <summary>
    ''' Get a data set based on a specific record.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal strfldConfigKey As String) _
                                          As clsDsConfig

        Try

            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

            ' The key filter and the ORDER BY are built into one string; the key stays a bound
            ' parameter while the sort text is checked and then appended.
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE [fldConfigKey] = @fldConfigKey ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet

                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function
#End Region

#End Region

#Region " Get Record "

    ''' <summary>
    ''' Get a data set containing a specific record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal strfldConfigKey As String) _
                                     As clsDsConfig

        Try

            ' This is the same query and fill as GetDataSet with a key; a key with no match still
            ' returns a data set, so callers must check the Config table's row count.
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' The key is bound as a parameter, so only the rows whose key equals it come back.
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet
                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' The error text names GetRecord, which tells apart failures from this path and from
            ' the otherwise identical GetDataSet.
            Throw New ApplicationException("clsDbConfig.GetRecord: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a data set of records identified by the parameters.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter) _
                               As clsDsConfig

        Try

            Dim lstWHEREClauses As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Equality tests only, one per parameter; an empty ParamArray returns the whole
                ' table.
                lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWHEREClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWHEREClauses.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetRecord: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Get a data set of all records identified by the parameters.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter) _
                                   As clsDsConfig

        Try

            Dim lstWHEREClauses As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                ' Names without the leading '@' are refused before any SQL text is built.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values get LIKE and carry their own wildcards; all other values are
                ' compared with "=".
                If TypeOf spParam.Value Is String Then
                    lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWHEREClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWHEREClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsConfig
                    sdaAdapter.Fill(dsDataSet, "Config")
                    Return dsDataSet
                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetRecord: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#End Region

#Region " Get Data Row "

#Region " Specific Row "

    ''' <summary>
    ''' Get the next available data row.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) _
                                        As clsDrConfig

        ' The result starts as Nothing and is set only when rows arrive, so an empty result
        ' returns Nothing rather than raising.
        Dim drDataRow As clsDrConfig = Nothing

        Try

            Dim strSQL As String = _
            "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
            "FROM [Config]"
            ' Passing stTransaction enlists the read in that transaction, which must belong to
            ' scConnection; the read then sees changes the transaction has made but not yet
            ' committed.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is scoped to this block; only the row picked below leaves the
                    ' method.
                    Using dtDataTable As New clsDtConfig
                        sdaAdapter.Fill(dtDataTable)
                        ' The query has no ORDER BY, so which row counts as first is whatever
                        ' order the server returns.
                        If dtDataTable.Rows.Count > 0 Then
                            ' The cast relies on clsDtConfig creating clsDrConfig rows; any other
                            ' row type would raise InvalidCastException, which the handler wraps.
                            drDataRow = CType(dtDataTable.Rows(0), clsDrConfig)
                        End If
                    End Using
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

        ' The return sits outside the Try, so the only ways out are a row, Nothing, or a wrapped
        ' exception.
        Return drDataRow

    End Function
    ''' <summary>
    ''' Get the next available data row.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal ParamArray aspParams() As SqlParameter) _
                        As clsDrConfig

        Dim drDataRow As clsDrConfig = Nothing

        Try

            Dim lstWHEREClauses As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            ' Each parameter becomes an equality test on the column named after it, as in
            ' GetDataSet with parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters this reduces to the parameterless GetDataRow: the first row of
            ' the whole table, or Nothing.
            If lstWHEREClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWHEREClauses.ToArray, " AND ")
            End If
            ' The command runs inside the caller's transaction, so the connection must already be
            ' open with that transaction pending.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDtConfig
                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first matching row is returned; any further matches are
                            ' dropped when the table is released.
                            drDataRow = CType(dtDataTable.Rows(0), clsDrConfig)
                        End If
                    End Using
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Returns the first row that passes every parameter test, using LIKE for String values and "="
    ''' for all others, read inside the given transaction, or Nothing when no row passes.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) _
                                    As clsDrConfig

        Dim drDataRow As clsDrConfig = Nothing

        Try

            Dim lstWHEREClauses As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetDataSetLike, a String value such as "%Valve%" matches any value
                ' containing Valve, while a non-String value is compared exactly.
                If TypeOf spParam.Value Is String Then
                    lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWHEREClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWHEREClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWHEREClauses.ToArray, " AND ")
            End If

            ' The transaction is attached at construction, so this read joins whatever the caller
            ' has already written within it.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDtConfig
                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' A LIKE pattern may match several rows; without an ORDER BY, which
                            ' one lands first depends on the server.
                            drDataRow = CType(dtDataTable.Rows(0), clsDrConfig)
                        End If
                    End Using
                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' The error text names GetDataRow, not GetDataRowLike, so the message alone does not
            ' tell the two apart.
            Throw New ApplicationException("clsDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Get the next available data row.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal strfldConfigKey As String) _
                                      As clsDrConfig

        Dim drDataRow As clsDrConfig = Nothing

        Try

            ' The key is the only filter, bound as @fldConfigKey, so an unknown key yields Nothing
            ' rather than an error.
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE [fldConfigKey] = @fldConfigKey"

            ' Reading through the caller's transaction lets code that has just inserted or changed
            ' a key fetch that row before committing.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDtConfig
                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' The row keeps the three selected columns; other code reads them
                            ' through the typed row.
                            drDataRow = CType(dtDataTable.Rows(0), clsDrConfig)
                        End If
                    End Using
                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

        ' Nothing here means no row has this key as seen inside the transaction.
        Return drDataRow

    End Function

#End Region

#End Region

#Region " Get Data Table "

    ''' <summary>
    ''' Get a data table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                                        As clsDtConfig

        ' Reads every row of Config inside the caller's transaction and returns them as a
        ' standalone typed table.
        Try

            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] " & _
                "FROM [Config]"

            ' The transaction must belong to scConnection; a command built on one connection with
            ' another connection's transaction fails when Fill runs it, and that failure is
            ' wrapped below.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtConfig
                    ' The table itself is the fill target, so no source table name is needed,
                    ' unlike the data set overloads.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Wrapped with the same message as the key-based GetDataTable, so the inner exception
            ' is what tells the two overloads apart.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region


End Class
