Partial Friend NotInheritable Class clsRalbetoDbConfig
#Region " Methods "

    ''' <summary>
    ''' Return a Config DataSet
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>Populated Config DataSet</returns>
    ''' <remarks>Strongly-typed DataSet</remarks>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsConfig

        ' Each parameter name, minus its '@', is used as a column of Config in the WHERE
        ' clause. Every parameter must therefore be named after a real column, or SQL Server
        ' rejects the query. With no parameters the whole table is returned.
        Dim dsData As clsRalbetoDsConfig
        Dim strFilters As List(Of String)
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        Try
            strFilters = New List(Of String)

            'Construct base query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Construct filters from parameters
            For Each spParam In aspParams
                ' The name serves both as the placeholder and, once stripped, as the column
                ' name. A name without the leading '@' cannot be bound, so it is refused
                ' before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes every '@' at either end, so "@fldConfigKey" becomes
                    ' "[fldConfigKey] = @fldConfigKey". The brackets keep the column name
                    ' quoted.
                    strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            'Append filters to SQL
            If strFilters.Count > 0 Then
                ' Filters are always joined with AND. For example, @fldConfigKey and
                ' @fldConfigValue give "WHERE [fldConfigKey] = @fldConfigKey AND
                ' [fldConfigValue] = @fldConfigValue". Passing the same name twice repeats the
                ' condition and declares the parameter twice, which SQL Server refuses.
                strSql &= " WHERE " & String.Join(" AND ", strFilters.ToArray())
            End If

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' The timeout is in seconds. A query running longer fails with a timeout that
                ' reaches the caller as the wrapped ApplicationException below.
                scCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached to this command. ADO.NET
                ' refuses a parameter that already belongs to another command's collection, so
                ' build fresh parameter objects for each call rather than reusing them.
                scCommand.Parameters.AddRange(aspParams)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data set and fill
                    dsData = New clsRalbetoDsConfig
                    ' The table name "Config" directs the rows into the typed data set's
                    ' Config table. Fill opens the connection if it is closed and closes it
                    ' again afterwards. An already open connection is left open.
                    adpData.Fill(dsData, "Config")

                    'Return data set
                    Return dsData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it keeps its own type instead of being
            ' wrapped like every other error below.
            Throw
        Catch ex As Exception
            ' All other failures reach the caller as ApplicationException with the original
            ' kept as InnerException. This includes the parameter-name check above, whose own
            ' ApplicationException is wrapped a second time.
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtering is the same as in GetDataSet with parameters, plus a caller-supplied sort
    ''' list. The sort list is checked after the filters are built, so a bad parameter name is
    ''' reported before a bad sort list.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsConfig

        Dim dsData As clsRalbetoDsConfig
        Dim strFilters As List(Of String)
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        Try
            strFilters = New List(Of String)

            'Construct base query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Construct filters from parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            'Append filters to SQL
            If strFilters.Count > 0 Then
                strSql &= " WHERE " & String.Join(" AND ", strFilters.ToArray())
            End If

            'Only column names, brackets, commas and sort keywords are allowed in the sort clause
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The pattern allows only column names, each with an optional ASC or DESC.
                ' So "[fldConfigKey] DESC, fldConfigValue" passes, while anything containing
                ' a quote, semicolon, parenthesis or dash is refused.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Append Order By to SQL
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data set and fill
                    dsData = New clsRalbetoDsConfig
                    adpData.Fill(dsData, "Config")

                    'Return data set
                    Return dsData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a Config DataSet with filters using LIKE
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>Populated Config DataSet</returns>
    ''' <remarks>Strongly-typed DataSet. String keys are matched using LIKE. Non-string keys are matched using =.</remarks>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsConfig

        Dim dsData As clsRalbetoDsConfig
        Dim strFilters As List(Of String)
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        Try
            strFilters = New List(Of String)

            'Construct base query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Construct filters from parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The operator is chosen from the value present when the SQL is built. A
                    ' String value is treated as a LIKE pattern, so "%" and "_" in it are
                    ' wildcards; for example, "Log%" matches every key starting with "Log".
                    ' Any other value, including Nothing or DBNull, gets "=". An "=" against
                    ' NULL matches no row under SQL Server's default null handling.
                    If TypeOf spParam.Value Is String Then
                        strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                    Else
                        strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            'Append filters to SQL
            If strFilters.Count > 0 Then
                strSql &= " WHERE " & String.Join(" AND ", strFilters.ToArray())
            End If

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data set and fill
                    dsData = New clsRalbetoDsConfig
                    adpData.Fill(dsData, "Config")

                    'Return data set
                    Return dsData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtering is the same LIKE filtering as in GetDataSetLike. The sort list is validated
    ''' with the same pattern as in GetDataSetSort.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsConfig

        Dim dsData As clsRalbetoDsConfig
        Dim strFilters As List(Of String)
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        Try
            strFilters = New List(Of String)

            'Construct base query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Construct filters from parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                    Else
                        strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            'Append filters to SQL
            If strFilters.Count > 0 Then
                strSql &= " WHERE " & String.Join(" AND ", strFilters.ToArray())
            End If

            'Only column names, brackets, commas and sort keywords are allowed in the sort clause
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Append Order By to SQL
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data set and fill
                    dsData = New clsRalbetoDsConfig
                    adpData.Fill(dsData, "Config")

                    'Return data set
                    Return dsData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a Config DataSet matching the primary key
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <returns>Populated Config DataSet</returns>
    ''' <remarks>Strongly-typed DataSet</remarks>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldConfigKey As String) As clsRalbetoDsConfig

        ' The key is matched exactly. A key with no row returns the data set with an empty
        ' Config table, not Nothing.
        Dim dsData As clsRalbetoDsConfig
        Dim strSql As String

        Try
            'Build parameterized query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' AddWithValue types the parameter from the String as NVarChar. A Nothing key
                ' leaves the parameter without a value, which SqlClient sends as not supplied
                ' and SQL Server rejects.
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data set and fill
                    dsData = New clsRalbetoDsConfig
                    adpData.Fill(dsData, "Config")

                    'Return data set
                    Return dsData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Here the sort list is validated before any query text is built, using the same pattern
    ''' rules as the other sort variants.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldConfigKey As String) As clsRalbetoDsConfig

        Dim dsData As clsRalbetoDsConfig
        Dim strSql As String

        Try
            'Only column names, brackets, commas and sort keywords are allowed in the sort clause
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Build parameterized query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey ORDER BY " & OrderByTerm(strOrderBy)

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data set and fill
                    dsData = New clsRalbetoDsConfig
                    adpData.Fill(dsData, "Config")

                    'Return data set
                    Return dsData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a single Config DataSet matching the primary key
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <returns>Populated Config DataSet</returns>
    ''' <remarks>Strongly-typed DataSet</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldConfigKey As String) As clsRalbetoDsConfig

        ' This runs the same query as the key overload of GetDataSet and returns the whole
        ' data set rather than a single row. Zero matches give an empty Config table.
        Dim dsData As clsRalbetoDsConfig
        Dim strSql As String

        Try
            'Build parameterized query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data set and fill
                    dsData = New clsRalbetoDsConfig
                    adpData.Fill(dsData, "Config")

                    'Return data set
                    Return dsData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a Config DataSet with parameterized filters
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>Populated Config DataSet</returns>
    ''' <remarks>Strongly-typed DataSet</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsConfig

        ' Equal-match filtering is identical to GetDataSet with parameters. The result may
        ' hold any number of rows.
        Dim dsData As clsRalbetoDsConfig
        Dim strFilters As List(Of String)
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        Try
            strFilters = New List(Of String)

            'Construct base query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Construct filters from parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            'Append filters to SQL
            If strFilters.Count > 0 Then
                strSql &= " WHERE " & String.Join(" AND ", strFilters.ToArray())
            End If

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data set and fill
                    dsData = New clsRalbetoDsConfig
                    adpData.Fill(dsData, "Config")

                    'Return data set
                    Return dsData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a Config DataSet with filters using LIKE
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>Populated Config DataSet</returns>
    ''' <remarks>Strongly-typed DataSet. String keys are matched using LIKE. Non-string keys are matched using =.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsConfig

        ' LIKE filtering is identical to GetDataSetLike, and all matching rows are returned.
        Dim dsData As clsRalbetoDsConfig
        Dim strFilters As List(Of String)
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        Try
            strFilters = New List(Of String)

            'Construct base query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Construct filters from parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                    Else
                        strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            'Append filters to SQL
            If strFilters.Count > 0 Then
                strSql &= " WHERE " & String.Join(" AND ", strFilters.ToArray())
            End If

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data set and fill
                    dsData = New clsRalbetoDsConfig
                    adpData.Fill(dsData, "Config")

                    'Return data set
                    Return dsData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a Config DataRow
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <returns>Populated Config DataRow on success; otherwise Nothing</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDrConfig

        ' stTransaction must be the connection's pending transaction, or Nothing when there is
        ' none. SqlClient refuses to run a command on a connection with a pending local
        ' transaction unless the command is enlisted in it.
        Dim drData As clsRalbetoDrConfig
        Dim strSelect As String

        ' drData stays Nothing when the query returns no rows, which is how callers learn that
        ' nothing was found.
        drData = Nothing

        Try
            'Build query
            strSelect = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Fill data set
                    Using dtData As New clsRalbetoDtConfig
                        ' Fill loads the whole unfiltered table even though only one row is
                        ' kept.
                        adpData.Fill(dtData)
                        ' Only the first row is returned. With no ORDER BY, which row comes
                        ' first is up to SQL Server.
                        If dtData.Rows.Count > 0 Then
                            ' The returned row still refers to dtData as its Table after the
                            ' Using block disposes that table.
                            drData = CType(dtData.Rows(0), clsRalbetoDrConfig)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Return a Config DataRow
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>Populated Config DataRow on success; otherwise Nothing</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDrConfig

        ' Equal-match filters work as in GetDataSet and run inside stTransaction. Only the
        ' first matching row is returned, and Nothing when none match.
        Dim drData As clsRalbetoDrConfig
        Dim strFilters As List(Of String)
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        drData = Nothing

        Try
            strFilters = New List(Of String)

            'Construct base query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Construct filters from parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            'Append filters to SQL
            If strFilters.Count > 0 Then
                strSql &= " WHERE " & String.Join(" AND ", strFilters.ToArray())
            End If

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Fill data set
                    Using dtData As New clsRalbetoDtConfig
                        adpData.Fill(dtData)
                        ' When several rows match, all but the first are dropped without
                        ' notice.
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsRalbetoDrConfig)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Return a Config DataRow with filters using LIKE
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>Populated Config DataRow on success, otherwise Nothing</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDrConfig

        ' LIKE rules are as in GetDataSetLike. A pattern such as "Log%" can match several
        ' keys, and only the first row SQL Server returns is kept.
        Dim drData As clsRalbetoDrConfig
        Dim strFilters As List(Of String)
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        drData = Nothing

        Try
            strFilters = New List(Of String)

            'Construct base query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Construct filters from parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                    Else
                        strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            'Append filters to SQL
            If strFilters.Count > 0 Then
                strSql &= " WHERE " & String.Join(" AND ", strFilters.ToArray())
            End If

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Fill data set
                    Using dtData As New clsRalbetoDtConfig
                        adpData.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsRalbetoDrConfig)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Return a single Config DataRow matching the primary key
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="strfldConfigKey">Field value</param>
    ''' <returns>Populated Config DataRow on success; otherwise Nothing</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldConfigKey As String) As clsRalbetoDrConfig

        ' This is an exact key lookup inside stTransaction. It returns Nothing when the key
        ' has no row.
        Dim drData As clsRalbetoDrConfig
        Dim strSelect As String

        drData = Nothing

        Try
            'Build parameterized query
            strSelect = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Fill data set
                    Using dtData As New clsRalbetoDtConfig
                        adpData.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsRalbetoDrConfig)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Return a Config DataTable
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <returns>Populated Config DataTable on success</returns>
    ''' <remarks>Strongly-typed DataTable</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtConfig

        ' The whole Config table is returned, read inside stTransaction. The caller owns the
        ' returned table and its disposal.
        Dim dtData As clsRalbetoDtConfig
        Dim strSelect As String

        Try
            'Build query
            strSelect = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data table and fill
                    dtData = New clsRalbetoDtConfig
                    adpData.Fill(dtData)

                    'Return data table
                    Return dtData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' There is no WHERE clause, so every row is returned, ordered by the caller's list after
    ''' the same pattern check used elsewhere.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtConfig

        Dim dtData As clsRalbetoDtConfig
        Dim strSelect As String

        Try
            'Only column names, brackets, commas and sort keywords are allowed in the sort clause
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Build query
            strSelect = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] ORDER BY " & OrderByTerm(strOrderBy)

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data table and fill
                    dtData = New clsRalbetoDtConfig
                    adpData.Fill(dtData)

                    'Return data table
                    Return dtData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Return a Config DataTable with parameterized filters
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="aspParams">Array of SqlParameter objects</param>
    ''' <returns>Populated Config DataTable on success</returns>
    ''' <remarks>Strongly-typed DataTable</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtConfig

        ' Equal-match filters work as in GetDataSet and run inside stTransaction. With no
        ' parameters the whole table is returned.
        Dim dtData As clsRalbetoDtConfig
        Dim strFilters As List(Of String)
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        Try
            strFilters = New List(Of String)

            'Construct base query
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            'Construct filters from parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strFilters.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            'Append filters to SQL
            If strFilters.Count > 0 Then
                strSql &= " WHERE " & String.Join(" AND ", strFilters.ToArray())
            End If

            'Build command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Build adapter
                Using adpData As New SqlClient.SqlDataAdapter(scCommand)
                    'Instantiate data table and fill
                    dtData = New clsRalbetoDtConfig
                    adpData.Fill(dtData)

                    'Return data table
                    Return dtData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
