Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeltaUpdates

    '-------------------------------------------------------------------------------
    'GetDataSetLike: Retrieve record(s) from table "DeltaUpdates".
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        ' Everything, including the '@' name check below, runs inside this Try, so a bad parameter
        ' name reaches the caller wrapped in the outer ApplicationException, with the check's own
        ' exception as InnerException.
        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            ' Collects one condition per parameter; they are later joined with AND, so a row must
            ' satisfy all of them to be returned.
            Dim lstSqlParameters As New List(Of String)
            Dim sp As SqlParameter
            For Each sp In aspParams
                ' The WHERE text uses the parameter name twice: as the placeholder, and with '@'
                ' removed as the bracketed column name. A name is therefore only usable when it is
                ' '@' followed by an existing DeltaUpdates column, and one without '@' is rejected
                ' before any SQL is sent.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' String values get LIKE so callers can pass wildcards: @UpdatedTable with value
                ' "Tank%" matches every UpdatedTable starting with Tank. Any other value type,
                ' such as an Int32 for @DeltaID, falls to the = branch.
                If TypeOf sp.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@UpdatedTable" becomes
                    ' [UpdatedTable] and the condition reads [UpdatedTable] LIKE @UpdatedTable.
                    lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            ' With an empty ParamArray no WHERE is added and every row of DeltaUpdates is
            ' returned.
            If lstSqlParameters.Count > 0 Then
                ' Example: @UpdatedTable = "Tank%" and @Operation = 2 append " WHERE
                ' [UpdatedTable] LIKE @UpdatedTable AND [Operation] = @Operation", with the
                ' conditions in the same order as the arguments.
                strSelectCmd &= " WHERE " & Join(lstSqlParameters.ToArray, " AND ")
            End If

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection)
                ' CommandTimeout is in seconds; a query running longer than 15 s fails and is
                ' wrapped by the catch below.
                cmdSelect.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached, supplying the values for the
                ' placeholders written into the WHERE text above.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data set.
                    Dim dsRalbetoDeltaUpdates As New clsRalbetoDsDeltaUpdates
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open; the rows go into the data set's
                    ' table named DeltaUpdates.
                    daSelect.Fill(dsRalbetoDeltaUpdates, "DeltaUpdates")
                    Return dsRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged instead of being wrapped, so it keeps its own
            ' type for callers.
            Throw
        Catch exp As Exception
            ' Every other failure, whether an SQL error, a timeout or the '@' check above, becomes
            ' an ApplicationException whose message carries the original message and whose
            ' InnerException is the original.
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Same filtering as GetDataSetLike, LIKE for String values and = otherwise, with the rows
    ''' ordered by the text CheckOrderBy returns for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            ' Conditions are gathered first so that the WHERE clause can be completed before ORDER
            ' BY is appended.
            Dim lstSqlParameters As New List(Of String)
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' A String value gives a LIKE condition, any other type an = condition.
                If TypeOf sp.Value Is String Then
                    lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstSqlParameters.Count > 0 Then
                ' Conditions are joined with AND; with no parameters this step is skipped and the
                ' sort applies to the whole table.
                strSelectCmd &= " WHERE " & Join(lstSqlParameters.ToArray, " AND ")
            End If

            ' Appended after the optional WHERE because SQL accepts ORDER BY only at that
            ' position; CheckOrderBy is applied to strOrderBy on every call, with or without
            ' filter parameters.
            strSelectCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection)
                ' Same 15-second limit as the unsorted variant.
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data set.
                    Dim dsRalbetoDeltaUpdates As New clsRalbetoDsDeltaUpdates
                    ' A new data set is filled on each call; nothing is kept between calls.
                    daSelect.Fill(dsRalbetoDeltaUpdates, "DeltaUpdates")
                    Return dsRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    'GetDataSet: Retrieve one record from the table "DeltaUpdates".
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal intDeltaID As Int32) _
        As clsRalbetoDsDeltaUpdates
        ' Looks up one DeltaID through a single fixed placeholder, so no parameter names need
        ' checking; if no row has that DeltaID, the data set's DeltaUpdates table is simply left
        ' empty.
        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates] " & _
                "WHERE [DeltaID] = @DeltaID"

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int32 argument, giving an int
                ' parameter for @DeltaID.
                cmdSelect.Parameters.AddWithValue("@DeltaID", intDeltaID)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data set.
                    Dim dsRalbetoDeltaUpdates As New clsRalbetoDsDeltaUpdates
                    daSelect.Fill(dsRalbetoDeltaUpdates, "DeltaUpdates")
                    Return dsRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Filters on one DeltaID and also sorts; the ORDER BY text follows the fixed WHERE clause
    ''' directly in the statement.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal intDeltaID As Int32) _
        As clsRalbetoDsDeltaUpdates
        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates] " & _
                "WHERE [DeltaID] = @DeltaID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The single placeholder is bound from intDeltaID, as in GetDataSet.
                cmdSelect.Parameters.AddWithValue("@DeltaID", intDeltaID)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data set.
                    Dim dsRalbetoDeltaUpdates As New clsRalbetoDsDeltaUpdates
                    ' Fill uses the connection as described for GetDataSetLike: opened and closed
                    ' here only if it was closed.
                    daSelect.Fill(dsRalbetoDeltaUpdates, "DeltaUpdates")
                    Return dsRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    'GetRecord: Retrieve one record from the table "DeltaUpdates".
    '-------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal intDeltaID As Int32) _
        As clsRalbetoDsDeltaUpdates
        ' Runs the same query as GetDataSet for one DeltaID and returns a data set rather than a
        ' single row; only the method name in the error text differs.
        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates] " & _
                "WHERE [DeltaID] = @DeltaID"

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The Int32 argument becomes the @DeltaID value.
                cmdSelect.Parameters.AddWithValue("@DeltaID", intDeltaID)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data set.
                    Dim dsRalbetoDeltaUpdates As New clsRalbetoDsDeltaUpdates
                    daSelect.Fill(dsRalbetoDeltaUpdates, "DeltaUpdates")
                    Return dsRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Errors are wrapped with the GetRecord name so they can be told apart from
            ' GetDataSet's.
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetRecord: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    'DataSet functions.
    '-------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDsDeltaUpdates
        ' Unlike the Like variants, every parameter here is compared with =, String values
        ' included, so % and _ in a string are matched as literal characters.
        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            Dim lstSqlParameters As New List(Of String)
            Dim sp As SqlParameter
            For Each sp In aspParams
                ' The same '@' rule applies because the column name is again taken from the
                ' parameter name.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Example: @UpdatedTable = "Tank1" yields [UpdatedTable] = @UpdatedTable, an exact
                ' match only.
                lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' No parameters means no WHERE, so the data set then holds the whole table.
            If lstSqlParameters.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstSqlParameters.ToArray, " AND ")
            End If

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data set.
                    Dim dsRalbetoDeltaUpdates As New clsRalbetoDsDeltaUpdates
                    daSelect.Fill(dsRalbetoDeltaUpdates, "DeltaUpdates")
                    Return dsRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetRecord: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same statement as GetDataSetLike, LIKE for strings and = otherwise, and returns a
    ''' data set; only the method name in the error text differs.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDsDeltaUpdates
        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            Dim lstSqlParameters As New List(Of String)
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' "Pump%" as a String value matches by pattern, while an Int32 value is compared
                ' exactly.
                If TypeOf sp.Value Is String Then
                    lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstSqlParameters.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstSqlParameters.ToArray, " AND ")
            End If

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Binds the caller's parameters to the placeholders named in the WHERE text.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data set.
                    Dim dsRalbetoDeltaUpdates As New clsRalbetoDsDeltaUpdates
                    daSelect.Fill(dsRalbetoDeltaUpdates, "DeltaUpdates")
                    Return dsRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetRecord: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    'GetDataRow: Retrieve one record from the table "DeltaUpdates".
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) _
        As clsRalbetoDbDeltaUpdates.clsRalbetoDrDeltaUpdates
        ' Starts as Nothing, which is what the caller receives when the query returns no rows.
        Dim drRalbetoDeltaUpdates As clsRalbetoDbDeltaUpdates.clsRalbetoDrDeltaUpdates = Nothing

        Try
            'Build sql command.
            Dim strSelectCmd As String
            ' Without a WHERE clause this reads the whole table, yet only the first row returned
            ' is kept; without ORDER BY, SQL does not fix which row comes first.
            strSelectCmd = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                ' The command is built with stTransaction, which SqlClient requires when the
                ' connection has a pending local transaction; the transaction must belong to
                ' scConnection.
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Using dtRalbetoDeltaUpdates As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                        ' Filled without a table name, the rows go straight into this typed data
                        ' table.
                        daSelect.Fill(dtRalbetoDeltaUpdates)

                        ' With zero rows the method returns Nothing instead of throwing, so
                        ' callers must test the result before using it.
                        If dtRalbetoDeltaUpdates.Rows.Count > 0 Then
                            ' Only the first row is taken; any further rows are ignored.
                            drRalbetoDeltaUpdates = dtRalbetoDeltaUpdates.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataRow: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try

        ' Reached only after a successful read; the value is either the first row or Nothing.
        Return drRalbetoDeltaUpdates
    End Function

    ''' <summary>
    ''' Filters with = on every parameter, as the parameter overload of GetRecord does, and returns
    ''' the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbDeltaUpdates.clsRalbetoDrDeltaUpdates
        Dim drRalbetoDeltaUpdates As clsRalbetoDbDeltaUpdates.clsRalbetoDrDeltaUpdates = Nothing

        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            Dim lstSqlParameters As New List(Of String)
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Example: @DeltaID = 42 yields [DeltaID] = @DeltaID.
                lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' No parameters means no WHERE, so this overload then returns the same row the
            ' parameterless GetDataRow would.
            If lstSqlParameters.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstSqlParameters.ToArray, " AND ")
            End If

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The caller's parameter objects supply the values for the placeholders.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Using dtRalbetoDeltaUpdates As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                        daSelect.Fill(dtRalbetoDeltaUpdates)

                        ' An empty result leaves the return value at Nothing.
                        If dtRalbetoDeltaUpdates.Rows.Count > 0 Then
                            drRalbetoDeltaUpdates = dtRalbetoDeltaUpdates.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataRow: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try

        Return drRalbetoDeltaUpdates
    End Function

    ''' <summary>
    ''' Uses the LIKE-for-strings rule, so a pattern that matches several rows still yields only the
    ''' first one the server returns.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbDeltaUpdates.clsRalbetoDrDeltaUpdates
        Dim drRalbetoDeltaUpdates As clsRalbetoDbDeltaUpdates.clsRalbetoDrDeltaUpdates = Nothing

        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            Dim lstSqlParameters As New List(Of String)
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' A String value such as "Tank%" gives LIKE; values of other types give =.
                If TypeOf sp.Value Is String Then
                    lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstSqlParameters.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstSqlParameters.ToArray, " AND ")
            End If

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' Parameters are bound after the command is created on the connection and
                ' transaction.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Using dtRalbetoDeltaUpdates As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                        daSelect.Fill(dtRalbetoDeltaUpdates)

                        ' Zero matches leave the result at Nothing; one or more give the first
                        ' row.
                        If dtRalbetoDeltaUpdates.Rows.Count > 0 Then
                            drRalbetoDeltaUpdates = dtRalbetoDeltaUpdates.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataRow: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try

        Return drRalbetoDeltaUpdates
    End Function

    ''' <summary>
    ''' Returns the row with the given DeltaID read inside stTransaction, or Nothing when no such
    ''' row is found.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intDeltaID As Int32) _
        As clsRalbetoDbDeltaUpdates.clsRalbetoDrDeltaUpdates
        Dim drRalbetoDeltaUpdates As clsRalbetoDbDeltaUpdates.clsRalbetoDrDeltaUpdates = Nothing

        Try
            'Build sql command.
            Dim strSelectCmd As String
            strSelectCmd = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates] " & _
                "WHERE [DeltaID] = @DeltaID"

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The Int32 argument becomes the @DeltaID value through AddWithValue.
                cmdSelect.Parameters.AddWithValue("@DeltaID", intDeltaID)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Using dtRalbetoDeltaUpdates As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                        daSelect.Fill(dtRalbetoDeltaUpdates)

                        ' A DeltaID with no row leaves the result at Nothing rather than raising
                        ' an error.
                        If dtRalbetoDeltaUpdates.Rows.Count > 0 Then
                            drRalbetoDeltaUpdates = dtRalbetoDeltaUpdates.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataRow: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try

        Return drRalbetoDeltaUpdates
    End Function

    ''' <summary>
    ''' Returns every row of DeltaUpdates read inside stTransaction; when the table has no rows, an
    ''' empty data table comes back, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) _
        As clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
        Try
            'Build sql command.
            Dim strSelectCmd As String
            strSelectCmd = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data table.
                    Dim dtRalbetoDeltaUpdates As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                    ' Filled without a table name, so the rows go straight into this typed table.
                    daSelect.Fill(dtRalbetoDeltaUpdates)
                    ' The table is returned, not disposed here, so the caller owns it.
                    Return dtRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Unfiltered read inside stTransaction, ordered by the text CheckOrderBy returns for
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) _
        As clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
        Try
            'Build sql command.
            Dim strSelectCmd As String
            ' ORDER BY follows FROM directly because this statement has no WHERE clause.
            strSelectCmd = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                ' Same 15-second limit; a slow sort over a large table can hit it and end up in
                ' the catch below.
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data table.
                    Dim dtRalbetoDeltaUpdates As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                    daSelect.Fill(dtRalbetoDeltaUpdates)
                    Return dtRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Every parameter becomes an = condition joined with AND; String values are not matched with
    ''' LIKE in this overload.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            Dim lstSqlParameters As New List(Of String)
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Example: @Operation = 3 and @UpdatedTable = "Tank1" yield [Operation] =
                ' @Operation AND [UpdatedTable] = @UpdatedTable.
                lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' Zero parameters return the whole table, the same as the parameterless overload.
            If lstSqlParameters.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstSqlParameters.ToArray, " AND ")
            End If

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The placeholders in the WHERE text get their values from these same parameter
                ' objects.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data table.
                    Dim dtRalbetoDeltaUpdates As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                    daSelect.Fill(dtRalbetoDeltaUpdates)
                    Return dtRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter as in the parameter overload of GetDataTable, then sorted; the WHERE
    ''' clause is completed first so that the ORDER BY lands at the end of the statement.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
        Try
            'Build sql command.
            Dim strSelectCmd As String = _
                "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
                "FROM [DeltaUpdates]"

            Dim lstSqlParameters As New List(Of String)
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Each condition uses =, whatever the value type.
                lstSqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If lstSqlParameters.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstSqlParameters.ToArray, " AND ")
            End If

            ' Appended unconditionally, so the sort applies whether or not any filter was added.
            strSelectCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute query.
            Using cmdSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    'Fill data table.
                    Dim dtRalbetoDeltaUpdates As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                    ' The filled table is handed to the caller, who owns it.
                    daSelect.Fill(dtRalbetoDeltaUpdates)
                    Return dtRalbetoDeltaUpdates
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The original exception is kept as InnerException, so the SQL error or timeout behind
            ' the failure stays available.
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & exp.Message, exp)
        End Try
    End Function

End Class
