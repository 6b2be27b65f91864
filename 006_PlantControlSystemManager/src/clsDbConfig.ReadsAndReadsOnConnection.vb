Partial Friend NotInheritable Class clsDbConfig

#Region "Public subs/functions (DataSet)"

    ''' <summary>
    ''' Returns a strongly typed dataset from table "Config".
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause.</param>
    ''' <param name="aspParams">Parameter array. Each parameter must be supplied as SqlParameter.</param>
    ''' <returns>clsDsConfig containing one table "Config".</returns>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsConfig

        ' Pattern lookup with sorting. String parameters filter with LIKE and all others with "=".
        ' Opens and disposes its own connection per call.
        Dim dsData As clsDsConfig                                       'Strongly typed dataset.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.
            Dim lstCriteria As New List(Of String)                      'List of SQL comparisons (used to construct WHERE statement).

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each param As SqlClient.SqlParameter In aspParams
                ' This check runs before any connection is opened. The exception it throws is
                ' caught below and rewrapped, so callers receive an ApplicationException with the
                ' "Error retrieving data" prefix, and this message sits in InnerException.
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & param.ParameterName)
                Else
                    ' Only String values get LIKE, so % and _ inside them act as wildcards. Any
                    ' other type gets "=", including DBNull and an unset Value. A DBNull value
                    ' matches no rows under the default ANSI_NULLS setting, because "= NULL" is
                    ' never true.
                    If TypeOf param.Value Is String Then
                        ' The parameter name without its '@' becomes the bracketed column name, so
                        ' it must name a column of Config. Example: "@fldConfigKey" with value
                        ' "Pump%" gives "[fldConfigKey] LIKE @fldConfigKey", which matches every
                        ' key starting with "Pump".
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] LIKE " & _
                            param.ParameterName)
                    Else
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] = " & _
                            param.ParameterName)
                    End If
                End If
            Next

            If lstCriteria.Count > 0 Then
                ' Conditions are joined with AND in the order the parameters were passed. With no
                ' parameters, no WHERE is added and every row is returned.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' strOrderBy is appended exactly as written. It must be a valid ORDER BY list over the
            ' selected columns, for example "[fldConfigKey] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create database connection.
            Using scDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scDb.Open()

                'Create command object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scDb)
                    ' A timeout after 30 seconds surfaces as a SqlException and is rewrapped
                    ' below. The parameters added next become owned by this command. A
                    ' SqlParameter can belong to only one command's collection, so each call needs
                    ' fresh parameter objects.
                    scCommand.CommandTimeout = 30

                    'Add array of SqlParameter to command object.
                    scCommand.Parameters.AddRange(aspParams)

                    'Create data adapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        'Populate dataset.
                        dsData = New clsDsConfig
                        ' "Config" must match the typed dataset's table name. Otherwise the rows
                        ' would land in a new, untyped table instead.
                        sdaDataAdapter.Fill(dsData, "Config")
                    End Using
                End Using

                'Close database connection.
                scDb.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Caught ahead of the general handler so that an aborting thread is not wrapped and
            ' reported as a data error.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped here, keeping the original as InnerException and
            ' copying its message into this one.
            Throw New System.ApplicationException("clsDbConfig.GetDataSet: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return dataset.
        Return dsData

    End Function

    ''' <summary>
    ''' Returns a strongly typed dataset from table "Config".
    ''' </summary>
    ''' <param name="strfldConfigKey">Key value(s) to retrieve.</param>
    ''' <returns>clsDsConfig containing one table "Config".</returns>
    Friend Shared Function GetDataSet(strfldConfigKey As String) As clsDsConfig

        ' Exact key lookup on its own connection. % and _ in the key are compared literally;
        ' pattern lookups go through the Like overloads. Returns an empty table when no key
        ' matches.
        Dim dsData As clsDsConfig                                       'Strongly typd dataset.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]" & _
                " WHERE [fldConfigKey] = @fldConfigKey"

            'Create database connection.
            Using scDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scDb.Open()

                'Create command object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scDb)
                    ' The key is sent as a parameter. If Nothing is passed, the parameter value
                    ' stays unset, SqlClient does not send it, and the query fails with a
                    ' missing-parameter error that is wrapped below.
                    scCommand.CommandTimeout = 30

                    'Add SqlParameter to command object.
                    scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                    'Create data adapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        'Populate dataset.
                        dsData = New clsDsConfig
                        ' "Config" must match the typed dataset's table name so the rows fill the
                        ' typed table.
                        sdaDataAdapter.Fill(dsData, "Config")
                    End Using
                End Using

                'Close database connection.
                scDb.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unwrapped so a thread abort keeps its own type.
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataSet: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return dataset.
        Return dsData

    End Function

    ''' <summary>
    ''' Returns a strongly typed dataset from table "Config".
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause.</param>
    ''' <param name="strfldConfigKey">Key value(s) to retrieve.</param>
    ''' <returns>clsDsConfig containing one table "Config".</returns>
    Friend Shared Function GetDataSetSort(strOrderBy As String, strfldConfigKey As String) As clsDsConfig

        ' Exact key match, as in GetDataSet, with the rows sorted by strOrderBy. Every returned
        ' row has the same fldConfigKey, so ordering by that column alone changes nothing.
        Dim dsData As clsDsConfig                                       'Strongly typd dataset.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.

            ' strOrderBy is appended exactly as written and must be a valid ORDER BY list over the
            ' selected columns.
            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]" & _
                " WHERE [fldConfigKey] = @fldConfigKey" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            'Create database connection.
            Using scDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scDb.Open()

                'Create command object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scDb)
                    ' Passing Nothing as the key leaves the parameter unset, and the query then
                    ' fails with a missing-parameter error.
                    scCommand.CommandTimeout = 30

                    'Add SqlParameter to command object.
                    scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                    'Create data adapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        'Populate dataset.
                        dsData = New clsDsConfig
                        sdaDataAdapter.Fill(dsData, "Config")
                    End Using
                End Using

                'Close database connection.
                scDb.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataSet: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return dataset.
        Return dsData

    End Function

    ''' <summary>
    ''' Returns a strongly typed dataset from table "Config".
    ''' </summary>
    ''' <param name="strfldConfigKey">Key value(s) to retrieve.</param>
    ''' <returns>clsDsConfig containing one table "Config".</returns>
    Friend Shared Function GetRecord(strfldConfigKey As String) As clsDsConfig

        ' Same query and result as GetDataSet(strfldConfigKey). Only the error-message prefix
        ' differs.
        Dim dsData As clsDsConfig                                       'Strongly typed dataset.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]" & _
                " WHERE [fldConfigKey] = @fldConfigKey"

            'Create database connection.
            Using scDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scDb.Open()

                'Create command object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scDb)
                    ' Passing Nothing as the key leaves the parameter unset, and the query then
                    ' fails with a missing-parameter error.
                    scCommand.CommandTimeout = 30

                    'Add SqlParameter to command object.
                    scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                    'Create data adapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        'Populate dataset.
                        dsData = New clsDsConfig
                        sdaDataAdapter.Fill(dsData, "Config")
                    End Using
                End Using

                'Close database connection.
                scDb.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetRecord: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return dataset.
        Return dsData

    End Function

    ''' <summary>
    ''' Returns a strongly typed dataset from table "Config".
    ''' </summary>
    ''' <param name="aspParams">Parameter array. Each parameter must be supplied as SqlParameter.</param>
    ''' <returns>clsDsConfig containing one table "Config".</returns>
    Friend Shared Function GetRecord(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsConfig

        ' Every parameter filters with "=", strings included, so wildcards are matched literally.
        ' Called with no arguments, it returns the whole table in no defined order.
        Dim dsData As clsDsConfig                                       'Strongly typed dataset.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.
            Dim lstCriteria As New List(Of String)                      'List of SQL comparisons (used to construct WHERE statement).

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each param As SqlClient.SqlParameter In aspParams
                ' Runs before the connection opens. The exception is rewrapped below as an
                ' ApplicationException.
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & param.ParameterName)
                Else
                    ' The name without its '@' must be a column of Config. Example:
                    ' "@fldConfigKey" with value "Pump%" matches only a key that is literally
                    ' "Pump%".
                    lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] = " & _
                        param.ParameterName)
                End If
            Next

            ' Conditions are joined with AND. With no parameters there is no WHERE and all rows
            ' are returned.
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create database connection.
            Using scDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scDb.Open()

                'Create command object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scDb)
                    scCommand.CommandTimeout = 30

                    'Add array of SqlParameter to command object.
                    scCommand.Parameters.AddRange(aspParams)

                    'Create data adapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        'Populate dataset.
                        dsData = New clsDsConfig
                        sdaDataAdapter.Fill(dsData, "Config")
                    End Using
                End Using

                'Close database connection.
                scDb.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetRecord: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return dataset.
        Return dsData

    End Function

    ''' <summary>
    ''' Returns a strongly typed dataset from table "Config".
    ''' </summary>
    ''' <param name="aspParams">Parameter array. Each parameter must be supplied as SqlParameter.</param>
    ''' <returns>clsDsConfig containing one table "Config".</returns>
    Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsConfig

        ' Pattern lookup like GetDataSetLikeSort but without ORDER BY, so row order is whatever
        ' the server returns.
        Dim dsData As clsDsConfig                                       'Strongly typed dataset.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.
            Dim lstCriteria As New List(Of String)                      'List of SQL comparisons (used to construct WHERE statement).

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each param As SqlClient.SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & param.ParameterName)
                Else
                    ' String values get LIKE with % and _ as wildcards. All other values, DBNull
                    ' included, get "=", and a DBNull value then matches nothing.
                    If TypeOf param.Value Is String Then
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] LIKE " & _
                            param.ParameterName)
                    Else
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] = " & _
                            param.ParameterName)
                    End If
                End If
            Next

            ' With no parameters there is no WHERE and all rows are returned.
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create database connection.
            Using scDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scDb.Open()

                'Create command object.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scDb)
                    scCommand.CommandTimeout = 30

                    'Add array of SqlParameter to command object.
                    scCommand.Parameters.AddRange(aspParams)

                    'Create data adapter.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        'Populate dataset.
                        dsData = New clsDsConfig
                        sdaDataAdapter.Fill(dsData, "Config")
                    End Using
                End Using

                'Close database connection.
                scDb.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetRecord: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return dataset.
        Return dsData

    End Function

#End Region

#Region "Public subs/functions (DataRow)"

    ''' <summary>
    ''' Returns a strongly typed DataRow from table "Config".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <returns>DataRow containing one row from table "Config".</returns>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection) As clsDrConfig

        ' Uses the caller's connection and neither opens nor closes it; the caller owns its
        ' lifetime.
        Dim drRow As clsDrConfig = Nothing                              'Strongly typed DataRow.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.

            ' There is no WHERE and no ORDER BY, so the "first" row is whichever one the server
            ' returns first. It is not a stable choice across calls.
            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    Using dtTable As New clsDtConfig
                        ' Returns Nothing when the table is empty. Any rows after the first are
                        ' dropped.
                        sdaDataAdapter.Fill(dtTable)

                        'Get strongly typed DataRow.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataRow: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return DataRow.
        Return drRow

    End Function

    ''' <summary>
    ''' Returns a strongly typed DataRow from table "Config".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <param name="aspParams">Parameter array. Each parameter must be supplied as SqlParameter.</param>
    ''' <returns>DataRow containing one row from table "Config".</returns>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDrConfig

        ' Exact match on every parameter, using the caller's connection, which is not opened or
        ' closed here. Returns only the first matching row, or Nothing if none match.
        Dim drRow As clsDrConfig = Nothing                              'Strongly typed DataRow.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.
            Dim lstCriteria As New List(Of String)                      'List of SQL comparisons (used to construct WHERE statement).

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each param As SqlClient.SqlParameter In aspParams
                ' Runs before the command executes. The exception is rewrapped below.
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & param.ParameterName)
                Else
                    lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] = " & _
                        param.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE, and the returned row is just the first one the
            ' server sends.
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The parameters become owned by this command, so each call needs fresh
                ' SqlParameter objects.
                scCommand.CommandTimeout = 30

                'Add array of SqlParameter to command object.
                scCommand.Parameters.AddRange(aspParams)

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    Using dtTable As New clsDtConfig
                        ' Returns Nothing when nothing matches. Further matches are dropped, and
                        ' with no ORDER BY, which match comes first is not defined.
                        sdaDataAdapter.Fill(dtTable)

                        'Get strongly typed DataRow.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataRow: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return DataRow.
        Return drRow

    End Function

    ''' <summary>
    ''' Returns a strongly typed DataRow from table "Config".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <param name="aspParams">Parameter array. Each parameter must be supplied as SqlParameter.</param>
    ''' <returns>DataRow containing one row from table "Config".</returns>
    Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDrConfig

        ' Pattern lookup on the caller's connection. Returns only the first match, or Nothing.
        Dim drRow As clsDrConfig = Nothing                              'Strongly typed DataRow.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.
            Dim lstCriteria As New List(Of String)                      'List of SQL comparisons (used to construct WHERE statement).

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each param As SqlClient.SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & param.ParameterName)
                Else
                    ' String values get LIKE, so "Pump%" matches any key starting with "Pump".
                    ' Other values, DBNull included, get "=".
                    If TypeOf param.Value Is String Then
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] LIKE " & _
                            param.ParameterName)
                    Else
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] = " & _
                            param.ParameterName)
                    End If
                End If
            Next

            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add array of SqlParameter to command object.
                scCommand.Parameters.AddRange(aspParams)

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    Using dtTable As New clsDtConfig
                        ' Returns Nothing when nothing matches. With several matches, which one
                        ' comes first is not defined.
                        sdaDataAdapter.Fill(dtTable)

                        'Get strongly typed DataRow.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataRow: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return DataRow.
        Return drRow

    End Function

    ''' <summary>
    ''' Returns a strongly typed DataRow from table "Config".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <param name="strfldConfigKey">Key value(s) to retrieve.</param>
    ''' <returns>DataRow containing one row from table "Config".</returns>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, _
            strfldConfigKey As String) As clsDrConfig

        ' Exact key lookup on the caller's connection. If the key occurs more than once, only the
        ' first returned row is kept.
        Dim drRow As clsDrConfig = Nothing                              'Strongly typed DataRow.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]" & _
                " WHERE [fldConfigKey] = @fldConfigKey"

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Passing Nothing as the key leaves the parameter unset, and the query then fails
                ' with a missing-parameter error.
                scCommand.CommandTimeout = 30

                'Add SqlParameter to command object.
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    Using dtTable As New clsDtConfig
                        sdaDataAdapter.Fill(dtTable)

                        'Get strongly typed DataRow.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataRow: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return DataRow.
        Return drRow

    End Function

#End Region

#Region "Public subs/functions (DataTable)"

    ''' <summary>
    ''' Returns a strongly typed DataTable from table "Config".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <returns>DataTable containing rows from table "Config".</returns>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection) As clsDtConfig

        ' Returns the whole table, unfiltered and in no defined order, using the caller's
        ' connection, which stays open afterwards.
        Dim dtTable As clsDtConfig                                      'Strongly typed DataTable.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    dtTable = New clsDtConfig
                    sdaDataAdapter.Fill(dtTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataTable: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return datatable.
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable from table "Config".
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <returns>DataTable containing rows from table "Config".</returns>
    Friend Shared Function GetDataTableSort(strOrderBy As String, _
            scConnection As SqlClient.SqlConnection) As clsDtConfig

        ' Returns the whole table sorted by strOrderBy, using the caller's connection.
        Dim dtTable As clsDtConfig                                      'Strongly typed DataTable.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.

            ' strOrderBy is appended exactly as written, for example "[fldConfigKey]".
            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    dtTable = New clsDtConfig
                    sdaDataAdapter.Fill(dtTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataTable: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return datatable.
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable from table "Config".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <param name="aspParams">Parameter array. Each parameter must be supplied as SqlParameter.</param>
    ''' <returns>DataTable containing rows from table "Config".</returns>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDtConfig

        ' Exact match on every parameter, strings included. With no parameters it returns the
        ' whole table.
        Dim dtTable As clsDtConfig                                      'Strongly typed DataTable.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.
            Dim lstCriteria As New List(Of String)                      'List of SQL comparisons (used to construct WHERE statement).

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each param As SqlClient.SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & param.ParameterName)
                Else
                    ' Example: "@fldConfigKey" with value "Pump" gives "[fldConfigKey] =
                    ' @fldConfigKey". The name without its '@' must be a column of Config.
                    lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                End If
            Next

            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The parameters become owned by this command, so each call needs fresh
                ' SqlParameter objects.
                scCommand.CommandTimeout = 30

                'Add array of SqlParameter to command object.
                scCommand.Parameters.AddRange(aspParams)

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    dtTable = New clsDtConfig
                    sdaDataAdapter.Fill(dtTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataTable: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return datatable.
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable from table "Config".
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <param name="aspParams">Parameter array. Each parameter must be supplied as SqlParameter.</param>
    ''' <returns>DataTable containing rows from table "Config".</returns>
    Friend Shared Function GetDataTableSort(strOrderBy As String, _
            scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDtConfig

        ' Exact-match filter followed by sorting. The WHERE clause must precede ORDER BY, which is
        ' why the sort is appended last.
        Dim dtTable As clsDtConfig                                      'Strongly typed DataTable.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.
            Dim lstCriteria As New List(Of String)                      'List of SQL comparisons (used to construct WHERE statement).

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each param As SqlClient.SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & param.ParameterName)
                Else
                    ' The name without its '@' must be a column of Config. Strings are compared
                    ' with "=" here, not LIKE.
                    lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                End If
            Next

            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' strOrderBy is appended exactly as written.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add array of SqlParameter to command object.
                scCommand.Parameters.AddRange(aspParams)

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    dtTable = New clsDtConfig
                    sdaDataAdapter.Fill(dtTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataTable: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return datatable.
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable from table "Config".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <param name="aspParams">Parameter array. Each parameter must be supplied as SqlParameter.</param>
    ''' <returns>DataTable containing rows from table "Config".</returns>
    Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDtConfig

        ' Pattern filter on the caller's connection, with rows in no defined order.
        Dim dtTable As clsDtConfig                                      'Strongly typed DataTable.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.
            Dim lstCriteria As New List(Of String)                      'List of SQL comparisons (used to construct WHERE statement).

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each param As SqlClient.SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & param.ParameterName)
                Else
                    ' String values get LIKE with % and _ as wildcards. All other values, DBNull
                    ' included, get "=", and a DBNull value then matches nothing.
                    If TypeOf param.Value Is String Then
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] LIKE " & param.ParameterName)
                    Else
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                    End If
                End If
            Next

            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add array of SqlParameter to command object.
                scCommand.Parameters.AddRange(aspParams)

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    dtTable = New clsDtConfig
                    sdaDataAdapter.Fill(dtTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataTable: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return datatable.
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable from table "Config".
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection object to use. This connection must already be open.</param>
    ''' <param name="aspParams">Parameter array. Each parameter must be supplied as SqlParameter.</param>
    ''' <returns>DataTable containing rows from table "Config".</returns>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, _
            scConnection As SqlClient.SqlConnection, _
            ParamArray aspParams() As SqlClient.SqlParameter) As clsDtConfig

        ' Pattern filter followed by sorting, on the caller's connection. With no parameters it
        ' returns the whole table sorted.
        Dim dtTable As clsDtConfig                                      'Strongly typed DataTable.

        Try

            'Create column list.
            Dim strSQL As String                                        'SQL string.
            Dim lstCriteria As New List(Of String)                      'List of SQL comparisons (used to construct WHERE statement).

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each param As SqlClient.SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & param.ParameterName)
                Else
                    ' String values get LIKE, so "Pump%" matches any key starting with "Pump".
                    ' Other values get "=".
                    If TypeOf param.Value Is String Then
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] LIKE " & param.ParameterName)
                    Else
                        lstCriteria.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                    End If
                End If
            Next

            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause as written.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command object.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add array of SqlParameter to command object.
                scCommand.Parameters.AddRange(aspParams)

                'Create data adapter.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Populate strongly typed datatable.
                    dtTable = New clsDtConfig
                    sdaDataAdapter.Fill(dtTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.GetDataTable: " & _
                "Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

        'Return datatable.
        Return dtTable

    End Function

#End Region

End Class
