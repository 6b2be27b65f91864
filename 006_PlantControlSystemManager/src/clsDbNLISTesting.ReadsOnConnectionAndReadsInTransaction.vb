' Reads rows of the NLISTesting table through a caller's SqlConnection; every method selects the
' same thirteen columns and the methods differ only in how they filter, sort and package the
' result. The first region runs commands with no transaction and fills a new clsDsNLISTesting into
' its "NLISTesting" table. The second region attaches a caller's SqlTransaction and returns either
' a whole clsDtNLISTesting or just its first row. A filter is either a Long bound to
' @fldNLISTestingID, or a list of SqlParameters whose names without the '@' become column names
' joined with AND: the Like methods use LIKE for string values and = for others, and the rest
' always use =. Sort variants paste a caller's ORDER BY text after checking it against
' SortListPattern. Failures come back as ApplicationException wrapping the original error, except
' ThreadAbortException, which passes through unchanged.
Partial Friend NotInheritable Class clsDbNLISTesting

#Region "GetDataSet"
    ''' <summary>
    ''' Returns every NLISTesting row that meets all the given parameters, matching string values by
    ''' pattern and other values exactly. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
        Try
            ' One condition per parameter, in the order the parameters were passed; they are
            ' joined with AND below.
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting]"

            ' For example, @fldNLISTestingProgram = "A%" and @fldNLISTestingCritical = True give
            ' "WHERE [fldNLISTestingProgram] LIKE @fldNLISTestingProgram AND
            ' [fldNLISTestingCritical] = @fldNLISTestingCritical".
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The parameter name doubles as the column name, so it must carry the '@' prefix
                ' for SQL Server to bind it. This throw happens inside the Try, so the caller
                ' receives it wrapped again by the general Catch below, with this message inside.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a String value selects LIKE, so '%' and '_' in it act as wildcards; a value
                ' with no wildcard behaves like equality. Numbers, booleans, dates and DBNull take
                ' the = branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, and the remainder is pasted into
                    ' the SQL text in brackets. It must therefore be an exact column name of
                    ' NLISTesting, or the server rejects the query when Fill runs.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An empty parameter array adds no WHERE clause, so the query returns all rows.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The command carries no transaction, so this only works while the connection has no
            ' pending local transaction; the transaction-aware methods are in the second region.
            ' Fill opens a closed connection itself and closes it again afterwards, but leaves an
            ' already open connection open.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Timeout is in seconds; a longer-running query fails with a timeout that is
                ' wrapped below.
                scmCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added, not copies, so each one must
                ' not already belong to another command's parameter collection, or AddRange
                ' throws.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' A fresh typed dataset is created per call; Fill loads the rows into its
                    ' table named "NLISTesting", so the result holds an empty table when nothing
                    ' matches.
                    GetDataSetLike = New clsDsNLISTesting()
                    sdaDataAdapter.Fill(GetDataSetLike, "NLISTesting")
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as it is so it is not hidden inside an
            ' ApplicationException by the handler below.
            Throw
        Catch exExcept As Exception
            ' Every other failure, including the parameter-name check above, is wrapped with the
            ' original as InnerException; the message label reads GetDataSet, as in the rest of
            ' this region's dataset methods.
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Same filtering as GetDataSetLike, with the rows returned in the order given by strOrderBy,
    ''' which comes first because the filter parameters are a ParamArray and must be last.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting]"

            ' The WHERE clause is built exactly as in GetDataSetLike: LIKE for String values, =
            ' for the rest, AND between conditions.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The sort clause is pasted into the SQL text, not passed as a parameter, so it may
            ' hold only column names, each with an optional ASC or DESC. For example,
            ' "[fldNLISTestingProgram], fldNLISTestingID DESC" passes, while quotes, semicolons,
            ' parentheses and dashes are rejected. Nothing becomes an empty string and fails the
            ' one-or-more match, so a sort clause is required.
            If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
                ' The sort text is checked only after the WHERE conditions have been built, so a
                ' bad parameter name is reported before a bad sort clause.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' ORDER BY must follow WHERE in SQL, which is why it is appended only after the
            ' optional WHERE clause.
            strSQL &= " ORDER BY " & strOrderBy

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' The same parameter objects are bound to this command; they must not still be
                ' attached to another command.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetLikeSort = New clsDsNLISTesting()
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "NLISTesting")
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' Errors, including an invalid sort clause, are wrapped with the GetDataSet label and
            ' the original kept as InnerException.
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose fldNLISTestingID equals the given value, in a new typed dataset,
    ''' without a transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldNLISTestingID As Long) As clsDsNLISTesting
        Try
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting] " & _
                                    "WHERE [fldNLISTestingID] = @fldNLISTestingID"
            ' The ID is bound as a parameter rather than pasted into the SQL, so the query text
            ' stays constant for every ID.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the value is sent as
                ' bigint.
                scmCommand.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsNLISTesting()
                    ' If no row has this ID the dataset's "NLISTesting" table is simply empty; no
                    ' exception is raised.
                    sdaDataAdapter.Fill(GetDataSet, "NLISTesting")
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataSet for one ID, with a caller-supplied ORDER BY appended.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldNLISTestingID As Long) As clsDsNLISTesting
        Try
            ' Unlike GetDataSetLikeSort, the sort text is validated before any SQL is assembled,
            ' so nothing is built when it fails.
            If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The ORDER BY text is concatenated after the WHERE clause; the trailing space after
            ' @fldNLISTestingID keeps the two clauses apart.
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting] " & _
                                    "WHERE [fldNLISTestingID] = @fldNLISTestingID " & _
                                    "ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsDsNLISTesting()
                    sdaDataAdapter.Fill(GetDataSetSort, "NLISTesting")
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' An invalid sort clause arrives here too and is wrapped with the GetDataSet label.
            Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same single-ID query as GetDataSet and returns the whole dataset, not one row;
    ''' callers read the row from its "NLISTesting" table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldNLISTestingID As Long) As clsDsNLISTesting
        Try
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting] " & _
                                    "WHERE [fldNLISTestingID] = @fldNLISTestingID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsNLISTesting()
                    ' No match leaves the table empty rather than returning Nothing, so callers
                    ' must check the row count.
                    sdaDataAdapter.Fill(GetRecord, "NLISTesting")
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' Wrapped with the GetRecord label so failures from this method can be told apart from
            ' the GetDataSet group.
            Throw New ApplicationException("clsDbNLISTesting.GetRecord: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Filters on the given parameters using = for every value, including strings, so '%' and '_'
    ''' are matched literally rather than as wildcards.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting]"

            ' Each parameter name must start with '@'; a missing prefix throws here and is
            ' rewrapped by the general Catch.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, @fldNLISTestingProgram = "A%" gives "[fldNLISTestingProgram] =
                ' @fldNLISTestingProgram", which finds only rows whose value is exactly "A%".
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause and every row of the table is returned.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsNLISTesting()
                    sdaDataAdapter.Fill(GetRecord, "NLISTesting")
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' Wrapped with the GetRecord label and the original error kept as InnerException.
            Throw New ApplicationException("clsDbNLISTesting.GetRecord: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Same as the parameter overload of GetRecord, except that String values are matched with
    ''' LIKE, as in GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values become LIKE conditions and all other values, DBNull included,
                ' become = conditions.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must meet every one of them.
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecordLike = New clsDsNLISTesting()
                    sdaDataAdapter.Fill(GetRecordLike, "NLISTesting")
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' Failures carry the GetRecord label, the same as both GetRecord overloads.
            Throw New ApplicationException("clsDbNLISTesting.GetRecord: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function
#End Region

#Region "GetDataRow/GetDataTable"
    ''' <summary>
    ''' Returns the first row the server sends back from the whole NLISTesting table, or Nothing if
    ''' the table is empty. With no ORDER BY, which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrNLISTesting
        ' Preset to Nothing so that an empty result returns Nothing rather than a row.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting]"
            ' The command is enlisted in the caller's transaction; a command on a connection with
            ' a pending local transaction must carry that transaction or SqlClient refuses to run
            ' it. Passing Nothing is allowed only when no transaction is pending.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' The table is created only to receive the rows; the Using block disposes it
                    ' before the method returns.
                    Using dtTemp As New clsDtNLISTesting
                        sdaDataAdapter.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            ' The cast relies on clsDtNLISTesting creating rows of type
                            ' clsDrNLISTesting. The returned row still belongs to dtTemp, so it
                            ' comes with the rest of the filled rows in its table, but only the
                            ' first one is handed back.
                            GetDataRow = DirectCast(dtTemp.Rows(0), clsDrNLISTesting)
                        End If
                    End Using
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' Wrapped with the GetDataRow label; a failed cast would also land here.
            Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row that meets all the given parameters using = for every value, inside
    ''' the caller's transaction, or Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrNLISTesting
        GetDataRow = Nothing
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Every value, strings included, is compared with =, unlike GetDataRowLike, which
                ' uses LIKE for strings.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter array means no WHERE clause, so the first row of the whole table
            ' comes back.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The same parameter objects are attached to this command; they must not belong to
                ' another command's collection at the time.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Using dtTemp As New clsDtNLISTesting
                        sdaDataAdapter.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            ' Only the first matching row is returned; any other matches are
                            ' discarded along with dtTemp.
                            GetDataRow = DirectCast(dtTemp.Rows(0), clsDrNLISTesting)
                        End If
                    End Using
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Like the parameter overload of GetDataRow, but String values are matched with LIKE, so a
    ''' pattern such as "A%" returns the first row whose column starts with "A".
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrNLISTesting
        GetDataRowLike = Nothing
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Choosing LIKE or = depends only on the runtime type of each value, not on its
                ' SqlDbType.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Using dtTemp As New clsDtNLISTesting
                        sdaDataAdapter.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            ' Nothing stays the result when no row matches the patterns.
                            GetDataRowLike = DirectCast(dtTemp.Rows(0), clsDrNLISTesting)
                        End If
                    End Using
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' Failures are labelled GetDataRow even though they come from the Like variant.
            Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns the row whose fldNLISTestingID equals the given value, read inside the caller's
    ''' transaction, or Nothing when there is none.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldNLISTestingID As Long) As clsDrNLISTesting
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting] " & _
                                    "WHERE [fldNLISTestingID] = @fldNLISTestingID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The Long is bound as a bigint parameter under the same name the WHERE clause
                ' uses.
                scmCommand.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Using dtTemp As New clsDtNLISTesting
                        sdaDataAdapter.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            ' If more than one row shares the ID, only the first one returned is
                            ' kept.
                            GetDataRow = DirectCast(dtTemp.Rows(0), clsDrNLISTesting)
                        End If
                    End Using
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of NLISTesting as a new typed table, read inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtNLISTesting
        Try
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting]"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Fill is given the table itself rather than a dataset and a table name, so
                    ' the rows go straight into this new clsDtNLISTesting.
                    GetDataTable = New clsDtNLISTesting
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' Wrapped with the GetDataTable label, with the original error as InnerException.
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of NLISTesting ordered by the caller's sort text, read inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtNLISTesting
        Try
            ' The sort text is pasted into the SQL, so it is checked against SortListPattern
            ' before the query is built; a null sort text is tested as an empty string.
            If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting] " & _
                                    "ORDER BY " & strOrderBy
            ' The query has no WHERE clause, so the ORDER BY follows FROM directly.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataTableSort = New clsDtNLISTesting
                    sdaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' An invalid sort clause is reported here too, with the GetDataTable label.
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows that meet every given parameter using = for each value, in a new typed
    ''' table, inside the caller's transaction; with no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtNLISTesting
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldNLISTestingID], " & _
                                        "[fldNLISTestingType], " & _
                                        "[fldNLISTestingProgram], " & _
                                        "[fldNLISTestingstatusCode], " & _
                                        "[fldNLISTestingStateCode], " & _
                                        "[fldNLISTestingProcessorType], " & _
                                        "[fldNLISTestingRegim], " & _
                                        "[fldNLISTestingBasis], " & _
                                        "[fldNLISTestingReportable], " & _
                                        "[fldNLISTestingCritical], " & _
                                        "[fldNLISTestingResidue], " & _
                                        "[fldNLISTestingAction], " & _
                                        "[fldNLISTestingInstructions] " & _
                                    "FROM [NLISTesting]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Strings are compared exactly here, so wildcard characters in a value match only
                ' themselves.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The caller's parameter objects are bound directly and must not already belong to
                ' another command.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataTable = New clsDtNLISTesting
                    ' An empty table is returned when nothing matches; the method never returns
                    ' Nothing for a successful query.
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch saExcept As Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' Wrapped with the GetDataTable label; a missing '@' prefix detected above also
            ' arrives here.
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & exExcept.Message, exExcept)
        End Try
    End Function
#End Region

End Class
