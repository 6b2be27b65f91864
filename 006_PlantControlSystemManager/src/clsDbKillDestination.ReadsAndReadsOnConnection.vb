Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbKillDestination

#Region " Methods "

    ' --------------------------------------------------
    ' Retrieves a strongly-typed data set containing the
    ' records that match the specified parameters. Each
    ' parameter must begin with the "at" symbol (@), for
    ' example @fldSomeField.
    ' --------------------------------------------------
    Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsKillDestination

        ' Each call opens and closes its own connection from Connection.PcsConnectionString and
        ' returns a new data set. All conditions are exact matches.
        Try ' retrieving table data

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            Dim strSQL As String
            ' One condition is collected per parameter, in the order the parameters are given.
            Dim colWhere As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            ' Passing Nothing explicitly instead of an array fails in this loop and surfaces as
            ' the wrapped exception.
            For Each pspParam As SqlClient.SqlParameter In aspParams
                ' The '@' is required because the same name is also the placeholder in the
                ' statement. This exception is thrown inside the Try, so callers get it as the
                ' InnerException of the wrapping ApplicationException below.
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                Else
                    ' The column name is the parameter name with every leading and trailing '@'
                    ' trimmed, so it must match a KillDestination column exactly. For example,
                    ' "@fldKillDestinationCode" becomes "[fldKillDestinationCode] =
                    ' @fldKillDestinationCode".
                    colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter. With no
                ' parameters there is no WHERE clause and the whole table is returned.
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            ' The connection is opened only after the statement is built, so a rejected parameter
            ' name never opens a connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The timeout is in seconds and applies to the single query run by this
                    ' command.
                    scCommand.CommandTimeout = 30
                    ' A parameter object can belong to only one command's collection at a time.
                    ' Pass new parameter objects on each call rather than ones already given to
                    ' another command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetRecord = New clsDsKillDestination
                        ' The source table name must match the data set's table. Otherwise Fill
                        ' adds a separate untyped table and the typed one stays empty.
                        sdaAdapter.Fill(GetRecord, "KillDestination")

                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not reported to callers as a data
            ' access error.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method and table name, and the original is
            ' kept as the InnerException. This includes a bad parameter name, an unknown column or
            ' a timeout.
            Throw New ApplicationException("clsDbKillDestination.GetRecord: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

    ' --------------------------------------------------
    ' Retrieves a strongly-typed data set containing the
    ' records that match the specified <Like> parameters.
    ' Each parameter must begin with the "at" symbol (@), for
    ' example @fldSomeField.
    ' --------------------------------------------------
    Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsKillDestination

        ' Same as GetRecord, except that string values are matched with LIKE.
        Try ' retrieving table data

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            Dim strSQL As String
            Dim colWhere As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each pspParam As SqlClient.SqlParameter In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                Else
                    If TypeOf (pspParam.Value) Is String Then
                        ' Only string values use LIKE, and the caller must put the wildcards in
                        ' the value because none are added here. "North%" matches names starting
                        ' with North, while a value with no wildcard behaves much like equality.
                        colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pspParam.ParameterName)
                    Else
                        ' Values of other types, such as the Int64 ID or the active flag, are
                        ' still compared with "=".
                        colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                    End If
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Same timeout as the exact-match version.
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetRecordLike = New clsDsKillDestination
                        sdaAdapter.Fill(GetRecordLike, "KillDestination")

                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetRecord: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function


    ' --------------------------------------------------
    ' Utility function to row one data row, based on a given connection.
    ' This is used when making fields with data-dependent default values.
    ' For example, default auto-increment fields or date-time fields.
    ' --------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrKillDestination

        ' Set first so that an empty result returns Nothing instead of failing. Callers must check
        ' for Nothing.
        GetDataRow = Nothing

        ' Runs on the caller's connection.
        Try ' to create a destination table

            Dim strSQL As String

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            ' Fill opens the connection if it is closed and closes it again afterwards. An already
            ' open connection is left open, so callers may pass either state.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTemp As New clsDbKillDestination.clsDtKillDestination
                        sdaAdapter.Fill(dtTemp)
                        ' The whole table is read just to return one row. With no ORDER BY, which
                        ' row comes first is up to SQL Server.
                        If dtTemp.Rows.Count > 0 Then
                            GetDataRow = dtTemp.Rows(0)
                        End If
                    End Using
                End Using

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

    ' --------------------------------------------------
    ' Utility function to row one data row, based on a given connection.
    ' AND meets the arbitrary condition given in the parameters.
    ' This is used when making fields with data-dependent default values.
    ' For example, default auto-increment fields or date-time fields.
    ' --------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbKillDestination.clsDrKillDestination

        ' Nothing is returned when no row meets every condition.
        GetDataRow = Nothing

        Try ' to create a destination table

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            Dim strSQL As String
            Dim colWhere As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each pspParam As SqlClient.SqlParameter In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                Else
                    colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The parameters must be bound before Fill runs the statement, or the placeholders
                ' in the WHERE clause are left without values.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTemp As New clsDbKillDestination.clsDtKillDestination
                        sdaAdapter.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            ' Only the first matching row is returned and any further matches are
                            ' dropped. With no ORDER BY, which match that is is not fixed.
                            GetDataRow = dtTemp.Rows(0)
                        End If
                    End Using
                End Using

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

    ' --------------------------------------------------
    ' Utility function to get one data row, based on a given connection.
    ' AND meets the arbitrary condition given in the parameters.
    ' This is used when making fields with data-dependent default values.
    ' For example, default auto-increment fields or date-time fields.
    ' --------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbKillDestination.clsDrKillDestination

        GetDataRowLike = Nothing

        ' LIKE patterns can easily match several rows, and only the first one read is returned.
        Try ' to create a destination table

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            Dim strSQL As String
            Dim colWhere As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each pspParam As SqlClient.SqlParameter In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                Else
                    ' Wildcards come from the caller's string value, for example "%Road%".
                    ' Non-string values fall back to "=".
                    If TypeOf (pspParam.Value) Is String Then
                        colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pspParam.ParameterName)
                    Else
                        colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                    End If
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTemp As New clsDbKillDestination.clsDtKillDestination
                        sdaAdapter.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            GetDataRowLike = dtTemp.Rows(0)
                        End If
                    End Using
                End Using

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function


    ' --------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal lngfldKillDestinationID As Int64) As clsDbKillDestination.clsDrKillDestination

        ' Returns Nothing when no row has the given ID.
        GetDataRow = Nothing

        Try ' to create a destination table

            Dim strSQL As String

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] WHERE [fldKillDestinationID] = @fldKillDestinationID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Int64 argument. The ID condition is fixed
                ' here, so this overload takes no caller parameters.
                scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTemp As New clsDbKillDestination.clsDtKillDestination
                        sdaAdapter.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            GetDataRow = dtTemp.Rows(0)
                        End If
                    End Using
                End Using

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

    ' --------------------------------------------------
    ' Retrieves a strongly-typed data table containing all
    ' records in the KillDestination table.
    ' --------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbKillDestination.clsDtKillDestination

        ' Returns every row, unfiltered and unsorted, on the caller's connection. Fill opens and
        ' closes it if it is closed.
        Try ' retrieving table data

            Dim strSQL As String

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' A new table is created for each call, so the rows never mix with an earlier
                    ' result.
                    GetDataTable = New clsDbKillDestination.clsDtKillDestination
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using


        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

    ' --------------------------------------------------
    ' Retrieves a strongly-typed data table containing all
    ' records in the KillDestination table.
    ' --------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlClient.SqlConnection) As clsDbKillDestination.clsDtKillDestination

        ' Same as GetDataTable, but the rows come back in the order given by strOrderBy.
        Try ' retrieving table data

            Dim strSQL As String

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]" & " ORDER BY " & OrderByTerm(strOrderBy)

            ' strOrderBy is inserted as raw SQL text after ORDER BY, for example
            ' "[fldKillDestinationName] DESC, [fldKillDestinationCode]".
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsDbKillDestination.clsDtKillDestination
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using


        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

    ' --------------------------------------------------
    ' Retrieves a strongly-typed data table containing all
    ' records in the KillDestination table that meet the criteria.
    ' Each parameter must begin with the "at" symbol (@), for
    ' example @fldSomeField.
    ' --------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDestination.clsDtKillDestination

        ' Exact-match filter on the caller's connection. An empty parameter list returns the whole
        ' table.
        Try ' retrieving table data

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            Dim strSQL As String
            Dim colWhere As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each pspParam As SqlClient.SqlParameter In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                Else
                    ' Same name rule as above: "@fldKillDestinationActive" filters on
                    ' [fldKillDestinationActive].
                    colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbKillDestination.clsDtKillDestination
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

    ' --------------------------------------------------
    ' Retrieves a strongly-typed data table containing all
    ' records in the KillDestination table that meet the criteria.
    ' Each parameter must begin with the "at" symbol (@), for
    ' example @fldSomeField.
    ' --------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDestination.clsDtKillDestination

        ' Exact-match filter followed by the caller's sort text.
        Try ' retrieving table data

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            Dim strSQL As String
            Dim colWhere As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each pspParam As SqlClient.SqlParameter In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                Else
                    colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions
            ' are joined. With no parameters the statement is just the SELECT plus the ORDER BY.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDbKillDestination.clsDtKillDestination
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

    ' --------------------------------------------------
    ' Retrieves a strongly-typed data table containing all
    ' records in the KillDestination table that meet the <Like> criteria.
    ' Each parameter must begin with the "at" symbol (@), for
    ' example @fldSomeField.
    ' --------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDestination.clsDtKillDestination

        ' Like GetDataTable with parameters, but string values are matched with LIKE and can
        ' return many rows.
        Try ' retrieving table data

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            Dim strSQL As String
            Dim colWhere As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each pspParam As SqlClient.SqlParameter In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                Else
                    ' Only the runtime type of Value decides between LIKE and "=". A number passed
                    ' as a string is therefore compared with LIKE.
                    If TypeOf (pspParam.Value) Is String Then
                        colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pspParam.ParameterName)
                    Else
                        colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                    End If
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDbKillDestination.clsDtKillDestination
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

    ' --------------------------------------------------
    ' Retrieves a strongly-typed data table containing all
    ' records in the KillDestination table that meet the <Like> criteria.
    ' Each parameter must begin with the "at" symbol (@), for
    ' example @fldSomeField.
    ' --------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDestination.clsDtKillDestination

        ' Combines the LIKE filter with the caller's sort text.
        Try ' retrieving table data

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            Dim strSQL As String
            Dim colWhere As New List(Of String)

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

            For Each pspParam As SqlClient.SqlParameter In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                Else
                    If TypeOf (pspParam.Value) Is String Then
                        colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pspParam.ParameterName)
                    Else
                        colWhere.Add("[" & pspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pspParam.ParameterName)
                    End If
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' Appended after the WHERE clause for the same reason as in GetDataTableSort. An empty
            ' strOrderBy leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDbKillDestination.clsDtKillDestination
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function


    ' --------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal lngfldKillDestinationID As Int64) As clsDbKillDestination.clsDtKillDestination

        ' Returns a table with zero or one row for the given ID, rather than the row itself.
        ' Callers that need a single row can use the matching GetDataRow overload.
        Try ' to create a destination table

            Dim strSQL As String

            ' *** Must surround all parameter names in the where clause
            ' *** with [], that is [ and ] brackets
            ' *** This prevents errors when the table or field names are words
            ' *** that are reserved SQL words, isn't that awesome.

            strSQL = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] WHERE [fldKillDestinationID] = @fldKillDestinationID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameter is bound as BigInt from the Int64 argument.
                scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbKillDestination.clsDtKillDestination
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
