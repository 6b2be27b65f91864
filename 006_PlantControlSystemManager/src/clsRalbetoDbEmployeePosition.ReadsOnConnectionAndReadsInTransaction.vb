Partial Friend NotInheritable Class clsRalbetoDbEmployeePosition

    ' The name of this table in the database.

    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams As SqlClient.SqlParameter() _
            ) As clsRalbetoDsEmployeePosition

        ' Builds a filter from the parameters. Each name without its '@' is the column, string
        ' values are matched with LIKE and other values with =, and all conditions are joined with
        ' AND. With no parameters every row is returned. For example, @EmployeePosition = "Cash%"
        ' plus @EmployeePositionIsAllowPriceChange = True gives WHERE [EmployeePosition] LIKE
        ' @EmployeePosition AND [EmployeePositionIsAllowPriceChange] =
        ' @EmployeePositionIsAllowPriceChange.
        Try

            ' The list of column names.
            Dim aColumnNames As New System.Collections.Generic.List(Of String)

            ' The select statement.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Add the where conditions.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name is used twice, as the placeholder in the command text and, with the '@'
                ' trimmed, as the bracketed column name. It must therefore start with '@' and
                ' otherwise spell a column of this table exactly.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName _
                    )
                End If
                ' Append the parameter.
                If TypeOf (spParam.Value) Is String Then
                    ' LIKE treats % and _ in the value as wildcards. A string without them matches
                    ' only that text, so "Cash%" finds every title starting with Cash.
                    aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Integers, booleans and other non-string values compare with =. A DBNull
                    ' value is not a String, so it also lands here, and under default ANSI_NULLS =
                    ' NULL matches no row.
                    aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next

            ' If there was at least one statement, add them.
            If aColumnNames.Count > 0 Then
                ' Each extra parameter adds another AND condition and can only narrow the result.
                strSqlSelect &= " WHERE " & Join(aColumnNames.ToArray, " AND ")
            End If

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
                ' The timeout is in seconds. A query running longer raises a SqlException, which
                ' the handler below wraps.
                scCommand.CommandTimeout = 15

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The data set is created here and handed to the caller, so disposing the
                    ' adapter and command on return does not affect it.
                    Dim dsResults As New clsRalbetoDsEmployeePosition
                    ' The table name maps the result onto the data set's EmployeePosition table
                    ' instead of a new default table. Fill opens a closed connection and closes it
                    ' again afterwards, and leaves an already open connection open.
                    sdaDataAdapter.Fill(dsResults, FieldNameEmployeePosition)
                    Return dsResults
                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not turned into an ApplicationException
            ' by the handler below.
            Throw
        Catch Ex As Exception
            ' Every other error is wrapped here, including the ApplicationException thrown above
            ' for a bad parameter name. Callers see its text behind this prefix and the original
            ' as InnerException.
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort( _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams As SqlClient.SqlParameter() _
                ) As clsRalbetoDsEmployeePosition
        ' Same filter as GetDataSetLike, followed by ORDER BY strOrderBy, for example
        ' "[EmployeePosition] DESC".
        Try

            ' Only allow column names, brackets, commas and sort directions in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The clause is pasted into the command text rather than passed as a parameter.
                ' Only column names, each with an optional ASC or DESC, pass, so a quote,
                ' semicolon, hyphen, parenthesis or further word is rejected before any SQL is
                ' built. A clause of Nothing is not checked.
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            ' The list of column names.
            Dim aColumnNames As New System.Collections.Generic.List(Of String)

            ' The select statement.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Add the where conditions.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Same rule as in GetDataSetLike: the trimmed name must be a column of this table.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName _
                    )
                End If

                ' Append the parameter.
                If TypeOf (spParam.Value) Is String Then
                    ' Strings are matched with LIKE, so % and _ in the value act as wildcards.
                    aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                Else
                    aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If

            Next

            ' If there was at least one statement, add them.
            If aColumnNames.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY that is appended next.
                strSqlSelect &= " WHERE " & Join(aColumnNames.ToArray, " AND ")
            End If

            ' Add the order by clause.
            strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
                ' Seconds; a timeout surfaces as the wrapped error below.
                scCommand.CommandTimeout = 15

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsResults As New clsRalbetoDsEmployeePosition
                    ' Loads the rows into the data set's EmployeePosition table, already in the
                    ' requested order.
                    sdaDataAdapter.Fill(dsResults, FieldNameEmployeePosition)
                    Return dsResults
                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try
    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal intEmployeePositionID As Integer _
            ) As clsRalbetoDsEmployeePosition

        ' Returns the rows whose ID equals intEmployeePositionID. An unknown ID gives an empty
        ' table rather than an error.
        Try

            ' Create a select command.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
                ' Seconds; a timeout surfaces as the wrapped error below.
                scCommand.CommandTimeout = 15

                ' Append the command parameters.
                scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsResults As New clsRalbetoDsEmployeePosition
                    ' Loads into the data set's EmployeePosition table, opening and closing the
                    ' connection if it was closed.
                    sdaDataAdapter.Fill(dsResults, FieldNameEmployeePosition)
                    Return dsResults
                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal intEmployeePositionID As Integer _
                ) As clsRalbetoDsEmployeePosition

        ' Lookup by ID, like GetDataSet, with the validated ORDER BY appended.
        Try

            ' Only allow column names, brackets, commas and sort directions in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The clause becomes part of the command text, so only column names, each
                ' with an optional ASC or DESC, are accepted.
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            ' Create a select command.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID" & _
                                 " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 15

                ' Append the command parameters.
                scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsResults As New clsRalbetoDsEmployeePosition
                    sdaDataAdapter.Fill(dsResults, FieldNameEmployeePosition)
                    Return dsResults
                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal intEmployeePositionID As Integer _
            ) As clsRalbetoDsEmployeePosition
        ' Same query and result as GetDataSet by ID; only the prefix of the error message differs.
        Try

            ' Create a select command.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 15

                ' Append the command parameters.
                scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsResults As New clsRalbetoDsEmployeePosition
                    sdaDataAdapter.Fill(dsResults, FieldNameEmployeePosition)
                    Return dsResults
                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetRecord: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams As SqlClient.SqlParameter() _
            ) As clsRalbetoDsEmployeePosition

        ' Unlike GetRecordLike, every parameter compares with =, strings included. A % or _ in a
        ' value is therefore matched literally.
        Try

            ' The list of column names.
            Dim aColumnNames As New System.Collections.Generic.List(Of String)

            ' The select statement.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Add the where conditions.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The trimmed name is used as the column, so it must match a column of this table.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName _
                    )
                End If
                ' Append the parameter.
                aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
            Next

            ' If there was at least one where statement, add them.
            If aColumnNames.Count > 0 Then
                ' Conditions are joined with AND; no parameters means every row.
                strSqlSelect &= " WHERE " & Join(aColumnNames.ToArray, " AND ")
            End If

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 15

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsResults As New clsRalbetoDsEmployeePosition
                    sdaDataAdapter.Fill(dsResults, FieldNameEmployeePosition)
                    Return dsResults
                End Using

            End Using

        Catch exThreadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetRecord: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function

    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams As SqlClient.SqlParameter() _
            ) As clsRalbetoDsEmployeePosition

        ' Same filter rules as GetDataSetLike: strings use LIKE and other values use =.
        Try

            ' The list of column names.
            Dim aColumnNames As New System.Collections.Generic.List(Of String)

            ' The select statement.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Add the where conditions.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The trimmed name is used as the column, so it must match a column of this table.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName _
                    )
                End If
                ' Append the parameter.
                If TypeOf (spParam.Value) Is String Then
                    ' % and _ in the value act as wildcards.
                    aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                Else
                    aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next

            ' If there was at least one statement, add them.
            If aColumnNames.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(aColumnNames.ToArray, " AND ")
            End If

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 15

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsResults As New clsRalbetoDsEmployeePosition
                    sdaDataAdapter.Fill(dsResults, FieldNameEmployeePosition)
                    Return dsResults
                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetRecord: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function

    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction _
            ) As clsRalbetoDrEmployeePosition

        ' The result stays Nothing when the table is empty, so callers must test for Nothing.
        GetDataRow = Nothing

        ' Reads the whole table without a filter. The command carries stTransaction because
        ' SqlClient refuses to run a command on a connection with a pending local transaction
        ' unless that transaction is assigned to it. Pass Nothing when no transaction is open.
        Try

            ' Create a select command.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table and fill it.
                    Using dtEmployeePosition As New clsRalbetoDtEmployeePosition

                        ' Fill the data table.
                        sdaDataAdapter.Fill(dtEmployeePosition)

                        ' If a record was found, then return it.
                        If dtEmployeePosition.Rows.Count > 0 Then 
                            ' Only the first row is returned. Without WHERE or ORDER BY, which row
                            ' comes first is up to the server.
                            GetDataRow = dtEmployeePosition.Rows(0) 
                        End If

                    End Using

                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataRow: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams As SqlClient.SqlParameter() _
            ) As clsRalbetoDrEmployeePosition

        ' The result stays Nothing when no row matches.
        GetDataRow = Nothing

        ' Equality-only filter, as in GetRecord, run inside stTransaction.
        Try

            ' The list of column names.
            Dim aColumnNames As New System.Collections.Generic.List(Of String)

            ' The select statement.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Add the where conditions.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The trimmed name is used as the column, so it must match a column of this table.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName _
                    )
                End If

                ' Append the parameter.
                aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)

            Next

            ' If there was at least one statement, add them.
            If aColumnNames.Count > 0 Then
                ' Conditions are joined with AND; no parameters means every row, and the first of
                ' them is returned.
                strSqlSelect &= " WHERE " & Join(aColumnNames.ToArray, " AND ")
            End If

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table and fill it.
                    Using dtEmployeePosition As New clsRalbetoDtEmployeePosition

                        ' Fill the data table.
                        sdaDataAdapter.Fill(dtEmployeePosition)

                        ' If a record was found, then return it.
                        If dtEmployeePosition.Rows.Count > 0 Then 
                            ' Only the first match is returned and any further matches are
                            ' dropped. With no ORDER BY, which match is first is not fixed.
                            GetDataRow = dtEmployeePosition.Rows(0) 
                        End If

                    End Using

                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataRow: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function

    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams As SqlClient.SqlParameter() _
            ) As clsRalbetoDrEmployeePosition

        ' The result stays Nothing when no row matches.
        GetDataRowLike = Nothing

        ' Same as the parameter overload of GetDataRow, except that string values are matched with
        ' LIKE.
        Try

            ' The list of column names.
            Dim aColumnNames As New System.Collections.Generic.List(Of String)

            ' The select statement.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Add the where conditions.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The trimmed name is used as the column, so it must match a column of this table.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName _
                    )
                End If

                ' Append the parameter.
                If TypeOf (spParam.Value) Is String Then
                    ' A pattern such as "Cash%" can match several rows, and only one of them is
                    ' returned below.
                    aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                Else
                    aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If

            Next

            ' If there was at least one statement, add them.
            If aColumnNames.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(aColumnNames.ToArray, " AND ")
            End If

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table and fill it.
                    Using dtEmployeePosition As New clsRalbetoDtEmployeePosition

                        ' Fill the data table.
                        sdaDataAdapter.Fill(dtEmployeePosition)

                        ' If a record was found, then return it.
                        If dtEmployeePosition.Rows.Count > 0 Then
                            ' Only the first match is returned; the order among several matches is
                            ' not fixed.
                            GetDataRowLike = dtEmployeePosition.Rows(0)
                        End If

                    End Using

                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataRow: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function

    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
                    ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal intEmployeePositionID As Integer _
                ) As clsRalbetoDrEmployeePosition

        ' The result stays Nothing when no row has this ID.
        GetDataRow = Nothing

        ' Lookup by ID inside stTransaction, so the read runs within the caller's pending
        ' transaction.
        Try

            ' Create a select command.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Append the command parameter.
                scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table and fill it.
                    Using dtEmployeePosition As New clsRalbetoDtEmployeePosition

                        ' Fill the data table.
                        sdaDataAdapter.Fill(dtEmployeePosition)

                        ' If a record was found, then return it.
                        If dtEmployeePosition.Rows.Count > 0 Then 
                            ' Only the first row with this ID is returned.
                            GetDataRow = dtEmployeePosition.Rows(0) 
                        End If

                    End Using

                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataRow: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction _
        ) As clsRalbetoDtEmployeePosition

        ' Reads the whole table with no filter or order. An empty table is returned, not Nothing,
        ' when there are no rows.
        Try

            ' Create a select command.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
                ' Seconds; a timeout surfaces as the wrapped error below.
                scCommand.CommandTimeout = 15

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table and fill it.
                    Dim dtEmployeePosition As New clsRalbetoDtEmployeePosition

                    ' Fill the data table.
                    sdaDataAdapter.Fill(dtEmployeePosition)

                    ' Return the table.
                    Return dtEmployeePosition

                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction _
  ) As clsRalbetoDtEmployeePosition

        ' Whole table inside stTransaction, sorted by the validated strOrderBy.
        Try

            ' Only allow column names, brackets, commas and sort directions in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The clause becomes part of the command text, so only column names, each
                ' with an optional ASC or DESC, are accepted.
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            ' Create a select command.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]" & _
                                 " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table and fill it.
                    Dim dtEmployeePosition As New clsRalbetoDtEmployeePosition

                    ' Fill the data table.
                    sdaDataAdapter.Fill(dtEmployeePosition)

                    ' Return the table.
                    Return dtEmployeePosition

                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        ) As clsRalbetoDtEmployeePosition

        ' Equality-only filter inside stTransaction. Strings are compared with =, so wildcards are
        ' not expanded.
        Try

            ' The list of column names.
            Dim aColumnNames As New System.Collections.Generic.List(Of String)

            ' The select statement.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Add the where conditions.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The trimmed name is used as the column, so it must match a column of this table.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName _
                    )
                End If
                ' Append the parameter.
                aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
            Next

            ' If there was at least one where statement, add them.
            If aColumnNames.Count > 0 Then
                ' Conditions are joined with AND; no parameters returns the whole table.
                strSqlSelect &= " WHERE " & Join(aColumnNames.ToArray, " AND ")
            End If

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table and fill it.
                    Dim dtEmployeePosition As New clsRalbetoDtEmployeePosition

                    ' Fill the data table.
                    sdaDataAdapter.Fill(dtEmployeePosition)

                    ' Return the table.
                    Return dtEmployeePosition

                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


    ' -----------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams As SqlClient.SqlParameter() _
        ) As clsRalbetoDtEmployeePosition

        ' Equality-only filter, as in GetDataTable, followed by the validated ORDER BY.
        Try

            ' Only allow column names, brackets, commas and sort directions in the order by clause.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The clause becomes part of the command text, so only column names, each
                ' with an optional ASC or DESC, are accepted.
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If

            ' The list of column names.
            Dim aColumnNames As New System.Collections.Generic.List(Of String)

            ' The select statement.
            Dim strSqlSelect As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Add the where conditions.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The trimmed name is used as the column, so it must match a column of this table.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName _
                    )
                End If
                ' Append the parameter.
                aColumnNames.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
            Next

            ' If there was at least one statement, add them.
            If aColumnNames.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY appended next.
                strSqlSelect &= " WHERE " & Join(aColumnNames.ToArray, " AND ")
            End If

            ' Add the order by clause.
            strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command.
            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Add the parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill the data set.
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table and fill it.
                    Dim dtEmployeePosition As New clsRalbetoDtEmployeePosition

                    ' Fill the data table.
                    sdaDataAdapter.Fill(dtEmployeePosition)

                    ' Return the table.
                    Return dtEmployeePosition

                End Using

            End Using


        Catch exThreadAbortException As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: " & _
                "Error retrieving data from table """ & FieldNameEmployeePosition & """: " & Ex.Message, Ex)
        End Try

    End Function


End Class
