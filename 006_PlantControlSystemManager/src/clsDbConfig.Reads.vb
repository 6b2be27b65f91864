' Reads rows of the Config table (key, value and description columns) from the database named by
' Connection.PcsConnectionString and returns them as one typed row, a typed table or a typed data
' set. Every method follows the same path: it builds a SELECT text, opens a new connection, runs
' the text through a SqlDataAdapter with a 30-second timeout, and fills a fresh clsDtConfig or
' clsDsConfig. The ParamArray overloads turn each SqlParameter's name into a column condition, and
' the conditions are joined with AND. The Like variants compare string values with LIKE, and the
' Sort variants append an ORDER BY term produced by OrderByTerm. No state is kept between calls,
' and any failure other than a thread abort reaches the caller as an ApplicationException that
' wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbConfig

#Region "Methods"

    ''' <summary>
    ''' Returns the first Config row that matches every given parameter, or Nothing when no row
    ''' matches. With an empty ParamArray no filter is added and the first row of the whole table
    ''' comes back. Each parameter name, without its '@', must be a column of Config.
    ''' </summary>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrConfig

        ' Declarations
        Dim drReturnValue As clsDrConfig = Nothing

        ' The name check below also runs inside this Try, so even its own ApplicationException
        ' leaves the method wrapped by the generic Catch.
        Try

            ' Declarations
            Dim strSelect As String
            ' Holds one condition per parameter and stays empty when the ParamArray is empty.
            Dim lstWhere As New List(Of String)

            ' Create SELECT and WHERE clauses
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
            ' Conditions appear in the order the parameters were passed. That is also the order in
            ' which the parameters are added to the command further down.
            For Each aspParam As SqlParameter In aspParams
                ' Without the leading '@' the placeholder written into the SQL text would not be a
                ' parameter reference. This exception is caught by the generic Catch below and
                ' reaches the caller wrapped a second time, with this message after the method
                ' prefix.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so '@fldConfigValue' yields
                ' [fldConfigValue] = @fldConfigValue. The column name and the placeholder both
                ' come from the one parameter name.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' Example: parameters @fldConfigKey and @fldConfigValue give "... FROM [Config] WHERE
            ' [fldConfigKey] = @fldConfigKey AND [fldConfigValue] = @fldConfigValue". With no
            ' parameters no WHERE is added, so every row qualifies.
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is already open when Fill runs, so the adapter leaves it open.
                ' The explicit Close below ends it before the Using disposes it.
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    ' The timeout is in seconds. A query that runs longer fails and is reported
                    ' through the generic Catch.
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        ' The typed table is disposed when this block ends. Only the reference to
                        ' its first row is kept and returned.
                        Using dtReturnValue As New clsDtConfig
                            ' Fill matches the three selected columns to the typed table's columns
                            ' by name.
                            daSelect.Fill(dtReturnValue)
                            ' The cast relies on clsDtConfig creating rows of type clsDrConfig.
                            ' The query has no ORDER BY, so when several rows match, the server
                            ' decides which one comes first.
                            If dtReturnValue.Rows.Count > 0 Then drReturnValue = CType(dtReturnValue.Rows(0), clsDbConfig.clsDrConfig)
                        End Using
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using


        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged instead of being wrapped like every other
            ' error.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is repeated after
            ' the method prefix.
            Throw New ApplicationException("clsDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the data row
        Return drReturnValue

    End Function
    ''' <summary>
    ''' Works like the ParamArray GetDataRow, except that string-valued parameters are compared with
    ''' LIKE, so wildcard patterns in a value select rows. Only the first matching row is returned,
    ''' or Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrConfig

        ' Declarations
        Dim drReturnValue As clsDrConfig = Nothing

        Try

            ' Declarations
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' Create SELECT and WHERE clauses
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The choice depends on the runtime type of Value. A String gives LIKE; anything
                ' else, including DBNull or Nothing, gives '='. Example: @fldConfigKey with Value
                ' "Line1%" yields [fldConfigKey] LIKE @fldConfigKey, which matches every key
                ' beginning with Line1.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values such as numbers keep exact equality, as in GetDataRow.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Mixed parameters give mixed operators, for example "WHERE [fldConfigKey] LIKE
            ' @fldConfigKey AND [Id] = @Id" when the second value is numeric.
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        Using dtReturnValue As New clsDtConfig
                            daSelect.Fill(dtReturnValue)
                            ' A pattern can easily match several rows. Only the first is returned,
                            ' and without ORDER BY which one that is depends on the server.
                            If dtReturnValue.Rows.Count > 0 Then drReturnValue = CType(dtReturnValue.Rows(0), clsDbConfig.clsDrConfig)
                        End Using
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using


        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through unchanged, as in the other methods.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the data row
        Return drReturnValue

    End Function
    ''' <summary>
    ''' Looks up rows by key alone and returns Nothing when the key is not present. A call with a
    ''' single String argument binds to this overload rather than to the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strfldConfigKey As String) As clsDrConfig

        ' Declarations
        Dim drReturnValue As clsDrConfig = Nothing

        Try

            ' Declarations
            Dim strSelect As String

            ' Create the select command string
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    ' AddWithValue takes the parameter type from the String argument, so the key
                    ' is sent as a string value.
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        Using dtReturnValue As New clsDtConfig
                            daSelect.Fill(dtReturnValue)
                            ' If Config held the same key more than once, only the first returned
                            ' row would be used.
                            If dtReturnValue.Rows.Count > 0 Then drReturnValue = CType(dtReturnValue.Rows(0), clsDbConfig.clsDrConfig)
                        End Using
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Passed on unwrapped so that callers see the abort itself.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the data row
        Return drReturnValue

    End Function
    ''' <summary>
    ''' Reads the whole Config table, with no filter and no sort, into a new typed table. When
    ''' Config is empty, an empty table is returned, not Nothing. A call with no arguments binds to
    ''' this overload rather than to the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtConfig

        ' Declarations
        Dim dtReturnValue As clsDtConfig

        Try

            ' Declarations
            Dim strSelect As String

            ' Create the select command string
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                ' Each call opens its own connection, and nothing is shared with other calls.
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        ' The table is created inside the Using chain but is not itself in a Using
                        ' block. It survives the block and ownership passes to the caller.
                        dtReturnValue = New clsDtConfig
                        ' Rows are added in the order the server sends them. Without ORDER BY that
                        ' order is not fixed.
                        daSelect.Fill(dtReturnValue)
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including connection and timeout errors, with the
            ' original kept as InnerException.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the datatable
        Return dtReturnValue

    End Function
    ''' <summary>
    ''' strOrderBy is appended to the statement as written. It must be a valid ORDER BY list, such
    ''' as "[fldConfigKey] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtConfig

        ' Declarations
        Dim dtReturnValue As clsDtConfig

        ' The sort term is whatever OrderByTerm returns for strOrderBy, placed directly after
        ' ORDER BY. No WHERE filter is applied, so all rows come back.
        Try

            ' Declarations
            Dim strSelect As String

            ' Create the select command string
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dtReturnValue = New clsDtConfig
                        ' Fill adds rows in the order they are read, so the table keeps the sort
                        ' the server applied.
                        daSelect.Fill(dtReturnValue)
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the datatable
        Return dtReturnValue

    End Function
    ''' <summary>
    ''' Returns every row that matches all parameters with '='. An empty ParamArray returns the
    ''' whole table, and the caller owns the result.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDtConfig

        ' Declarations
        Dim dtReturnValue As clsDtConfig

        Try

            ' Declarations
            Dim strSelect As String
            ' Starts empty; one entry is added per parameter.
            Dim lstWhere As New List(Of String)

            ' Create SELECT and WHERE clauses
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The bracketed column name comes from the parameter name, so each parameter must
                ' be named after a Config column for the statement to run.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' Example: a single parameter @fldConfigKey makes the statement end with "WHERE
            ' [fldConfigKey] = @fldConfigKey".
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                ' Opened before Fill, so the adapter does not open or close the connection itself.
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dtReturnValue = New clsDtConfig
                        ' If no row matches, the returned table is empty rather than Nothing.
                        daSelect.Fill(dtReturnValue)
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using


        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the datatable
        Return dtReturnValue

    End Function
    ''' <summary>
    ''' Filters with '=' on every parameter and sorts by the result of OrderByTerm. A call whose
    ''' second argument is a String binds to the key overload GetDataTableSort(strOrderBy,
    ''' strfldConfigKey) instead.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtConfig

        ' Declarations
        Dim dtReturnValue As clsDtConfig

        Try

            ' Declarations
            Dim strSelect As String
            ' Holds one condition per parameter and stays empty when only strOrderBy is given.
            Dim lstWhere As New List(Of String)

            ' Create SELECT and WHERE clauses
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
            For Each aspParam As SqlParameter In aspParams
                ' Same name rule as in the other filtering methods: the '@' is needed for the
                ' placeholder.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY must follow WHERE, so it is appended only after the filter text is
            ' complete. It is added even when there are no parameters, giving "... FROM [Config]
            ' ORDER BY " followed by the OrderByTerm result.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dtReturnValue = New clsDtConfig
                        ' Rows arrive already filtered and sorted by the server.
                        daSelect.Fill(dtReturnValue)
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using


        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the datatable
        Return dtReturnValue

    End Function
    ''' <summary>
    ''' Returns every row that matches all parameters, using LIKE for string values and '=' for
    ''' other values. Unlike GetDataRowLike, it keeps all matches.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDtConfig

        ' Declarations
        Dim dtReturnValue As clsDtConfig

        Try

            ' Declarations
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' Create SELECT and WHERE clauses
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Example: @fldConfigValue with Value "%" matches every row whose value is not
                ' NULL, because LIKE '%' accepts any string.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Numeric and other non-string values stay exact comparisons.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' With no parameters the statement reads the whole table, exactly as GetDataTable()
            ' does.
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dtReturnValue = New clsDtConfig
                        ' The returned table may hold many rows, since patterns usually match more
                        ' than one key.
                        daSelect.Fill(dtReturnValue)
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using


        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the datatable
        Return dtReturnValue

    End Function
    ''' <summary>
    ''' Combines GetDataTableLike and GetDataTableSort: LIKE filtering for string values, then ORDER
    ''' BY the OrderByTerm result.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtConfig

        ' Declarations
        Dim dtReturnValue As clsDtConfig

        Try

            ' Declarations
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' Create SELECT and WHERE clauses
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The operator is chosen from the value's runtime type, as in the other Like
                ' methods.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The sort applies to the filtered rows. With no parameters the whole table is sorted.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dtReturnValue = New clsDtConfig
                        ' The caller receives the filtered, sorted rows in a new table that it
                        ' owns.
                        daSelect.Fill(dtReturnValue)
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using


        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the datatable
        Return dtReturnValue

    End Function
    ''' <summary>
    ''' Returns a table rather than a row for one key. It holds every row whose key equals the
    ''' argument, or no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal strfldConfigKey As String) As clsDtConfig

        ' Declarations
        Dim dtReturnValue As clsDtConfig

        Try

            ' Declarations
            Dim strSelect As String

            ' Create the select command string
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dtReturnValue = New clsDtConfig
                        ' An unknown key gives an empty table, not Nothing.
                        daSelect.Fill(dtReturnValue)
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the datatable
        Return dtReturnValue

    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldConfigKey As String) As clsDtConfig

        ' Declarations
        Dim dtReturnValue As clsDtConfig

        Try

            ' Declarations
            Dim strSelect As String

            ' Create the select command string
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dtReturnValue = New clsDtConfig
                        ' With a single key the sort only matters if the key occurs more than
                        ' once.
                        daSelect.Fill(dtReturnValue)
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the datatable
        Return dtReturnValue

    End Function
    ''' <summary>
    ''' Fills a new typed data set with the whole Config table. The caller owns the returned set.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsConfig

        ' Declarations
        Dim dsReturnValue As clsDsConfig

        Try

            ' Declarations
            Dim strSelect As String

            ' Create the select command string
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dsReturnValue = New clsDsConfig
                        ' Fill writes into the data set's table named Config and creates that
                        ' table if the typed set has none. This name is what ties the rows to that
                        ' table.
                        daSelect.Fill(dsReturnValue, "Config")
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The prefix names the method, so the wrapped message shows which read failed.
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the dataset
        Return dsReturnValue

    End Function
    ''' <summary>
    ''' Same as GetDataSet, but sorted by the OrderByTerm result for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsConfig

        ' Declarations
        Dim dsReturnValue As clsDsConfig

        Try

            ' Declarations
            Dim strSelect As String

            ' Create the select command string
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dsReturnValue = New clsDsConfig
                        ' The sorted rows go into the Config table of the set, in server order.
                        daSelect.Fill(dsReturnValue, "Config")
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the dataset
        Return dsReturnValue

    End Function
    ''' <summary>
    ''' Data set counterpart of the ParamArray GetDataTable: '=' on each parameter, with the result
    ''' in the set's Config table.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsConfig

        ' Declarations
        Dim dsReturnValue As clsDsConfig

        Try

            ' Declarations
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' Create SELECT and WHERE clauses
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Column and placeholder both come from the parameter name, as in the table
                ' methods.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' An empty ParamArray leaves the statement unfiltered, giving the same result as
            ' GetDataSet().
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dsReturnValue = New clsDsConfig
                        ' Matching rows go into the set's Config table; no match leaves that table
                        ' empty.
                        daSelect.Fill(dsReturnValue, "Config")
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using


        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the dataset
        Return dsReturnValue

    End Function
    ''' <summary>
    ''' Data set counterpart of the filtered, sorted GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsConfig

        ' Declarations
        Dim dsReturnValue As clsDsConfig

        Try

            ' Declarations
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' Create SELECT and WHERE clauses
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY goes after the optional WHERE, so it is valid with or without filters.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dsReturnValue = New clsDsConfig
                        ' The filtered, sorted rows are stored under the Config table name.
                        daSelect.Fill(dsReturnValue, "Config")
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using


        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the dataset
        Return dsReturnValue

    End Function
    ''' <summary>
    ''' Data set counterpart of GetDataTableLike. There is no sort, so row order is left to the
    ''' server.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsConfig

        ' Declarations
        Dim dsReturnValue As clsDsConfig

        Try

            ' Declarations
            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            ' Create SELECT and WHERE clauses
            strSelect = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' A String value gives LIKE, while any other type, including DBNull, gives '='.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy every pattern and equality at
            ' once.
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create and open a connection
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                ' Create select command
                Using cmdSelect As New SqlCommand(strSelect, cn)
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Fill the data table
                    Using daSelect As New SqlDataAdapter(cmdSelect)
                        dsReturnValue = New clsDsConfig
                        ' All matching rows go into the set's Config table. An empty result leaves
                        ' that table with no rows.
                        daSelect.Fill(dsReturnValue, "Config")
                    End Using
                End Using

                ' Close connection
                cn.Close()
            End Using


        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps every other error, with the original kept as InnerException for the caller.
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        ' Return the dataset
        Return dsReturnValue

    End Function

#End Region

End Class
