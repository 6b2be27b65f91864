Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbCalendar

#Region "Selecting"

    ''' <summary>Retrieve records from the Calendar table and place them in a DataSet.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="aspParams">Column values to be used to fetch specific records. The column name is specified without the "@". E.g. field "Name" would have a parameter name of "@Name". Multiple sql parameters in the array are joined by the AND sql keyword.</param>
    ''' <returns>A DataSet containing the selected data.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar


        Try

            ' Two parameters with the same name cannot express two conditions on one column,
            ' because both conditions would refer to the same @name.
            Dim aWhereParams As New List(Of String)
            ' Each parameter name minus its '@' becomes a bracketed column name in the SQL text,
            ' so it must name a column of [Calendar]. Only the value travels as a parameter. A
            ' name that is not a column makes the server reject the query, and that error is
            ' wrapped below.
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Create the WHERE clause based on the parameters passed into this method
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' Validate the SqlParam
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add the sql param condition to the array
                aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next

            ' Append the where clause
            If aWhereParams.Count > 0 Then
                ' With @Name and @IsPublicHoliday this gives "... WHERE [Name] = @Name AND
                ' [IsPublicHoliday] = @IsPublicHoliday". With no parameters the WHERE is left off
                ' and every row is returned.
                strSelect &= " WHERE " & String.Join(" AND ", aWhereParams.ToArray())
            End If

            ' Fill opens the connection if it is closed and closes it again afterwards; an already
            ' open connection is left open. No transaction is set on this command, so if
            ' scConnection has a pending transaction, executing it throws
            ' InvalidOperationException.
            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                ' The timeout is in seconds. A query still running after 30 seconds is cancelled
                ' and raises a SqlException, which is wrapped below.
                cmdSelect.CommandTimeout = 30
                ' The parameter objects are added to this command's collection and stay there
                ' after the command is disposed. A SqlParameter can belong to only one collection,
                ' so passing the same instances to a second call throws, and that error surfaces
                ' as ApplicationException.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' On failure the exception below ends the function, so a half-filled data set
                    ' never reaches the caller.
                    GetRecord = New clsDsCalendar
                    ' The name "Calendar" maps the result into clsDsCalendar's table of that name.
                    ' If the data set has no table by that name, Fill adds a new untyped one
                    ' instead.
                    daAdapter.Fill(GetRecord, "Calendar")
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' ThreadAbortException is rethrown as it is, so an abort is not reported as a database
            ' error.
            Throw

        Catch ex As Exception

            ' Every other failure is wrapped, including the '@' check and the server's own errors,
            ' so callers only need to catch ApplicationException; the original is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbCalendar.GetRecord: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>Retrieve records from the Calendar table and place them in a DataSet.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="aspParams">Column values to be used to fetch specific records. The column name is specified without the "@". E.g. field "Name" would have a parameter name of "@Name". Multiple sql parameters in the array are joined by the AND sql keyword.</param>
    ''' <returns>A DataSet containing the selected data.</returns>
    ''' <remarks>This method uses the LIKE command to find matching records when the parameter value is of type string.</remarks>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar


        Try

            Dim aWhereParams As New List(Of String)
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Create the WHERE clause based on the parameters passed into this method
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' Validate the SqlParam
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add the sql param condition to the array
                If TypeOf sqlParam.Value Is String Then
                    ' The value itself is the pattern, so any wildcards must be in the value. For
                    ' example, "Easter%" matches every name starting with Easter, while "Easter"
                    ' with no wildcard matches only that name. A % or _ meant literally has to be
                    ' escaped inside the value.
                    aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Only a String value turns into LIKE; Nothing, DBNull and every other type
                    ' compare with "=". A DBNull value gives "[Col] = NULL", which matches no row
                    ' under the default ANSI_NULLS setting. A value of Nothing is not sent at all,
                    ' and the server reports the parameter as not supplied.
                    aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If

            Next

            ' Append the where clause
            If aWhereParams.Count > 0 Then
                ' Strings use LIKE and other values use "=", so one call can mix them. For
                ' example, @Name = "%Day" with @IsPublicHoliday = True gives "... WHERE [Name]
                ' LIKE @Name AND [IsPublicHoliday] = @IsPublicHoliday".
                strSelect &= " WHERE " & String.Join(" AND ", aWhereParams.ToArray())
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetRecordLike = New clsDsCalendar
                    daAdapter.Fill(GetRecordLike, "Calendar")
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetRecord: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Strongly Typed DataTable/DataRows"

    ''' <summary>Retrieve the first record from the Calendar table.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <returns>A clsDrCalendar for the first record returned.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrCalendar

        ' Stays Nothing when no row comes back, which is how callers tell "not found" apart from
        ' an error, since errors throw.
        GetDataRow = Nothing

        Try

            ' Create and execute an Sql Select statement
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' stTransaction must be the transaction currently open on scConnection, or Nothing
            ' when there is none; a mismatch throws InvalidOperationException. With a transaction
            ' the connection is already open, and Fill leaves it open.
            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtCalendar As New clsDtCalendar

                        daAdapter.Fill(dtCalendar)

                        ' Check if a matching record was found
                        If dtCalendar.Rows.Count > 0 Then
                            ' Without ORDER BY the server decides the row order, so when several
                            ' rows match, which one comes first is not fixed; the rest are
                            ' dropped. DirectCast succeeds only if clsDtCalendar builds its rows
                            ' as clsDrCalendar; otherwise an InvalidCastException is wrapped
                            ' below. The row stays part of dtCalendar after that table is
                            ' disposed.
                            GetDataRow = DirectCast(dtCalendar.Rows(0), clsDrCalendar)
                        End If

                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>Retrieve the first record that match the SqlParams provided.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <param name="aspParams">Column values to be used to fetch specific records. The column name is specified without the "@". E.g. field "Name" would have a parameter name of "@Name". Multiple sql parameters in the array are joined by the AND sql keyword.</param>
    ''' <returns>A clsDrCalendar for the first matching record returned.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrCalendar

        ' Stays Nothing when no row matches. With an empty parameter list there is no WHERE, and
        ' the first row of the whole table is returned.
        GetDataRow = Nothing

        Try

            Dim aWhereParams As New List(Of String)
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Create the WHERE clause based on the parameters passed into this method
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' Validate the SqlParam
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add the sql param condition to the array
                aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next

            ' Append the where clause
            If aWhereParams.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", aWhereParams.ToArray())
            End If

            ' Same transaction rule as the overload above: stTransaction must match the
            ' connection's pending transaction, or be Nothing when there is none.
            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtCalendar As New clsDtCalendar

                        daAdapter.Fill(dtCalendar)

                        ' Check if a matching record was found
                        If dtCalendar.Rows.Count > 0 Then
                            ' Several matches can exist, and without ORDER BY which one comes
                            ' first is not fixed; only that one is returned.
                            GetDataRow = DirectCast(dtCalendar.Rows(0), clsDrCalendar)
                        End If

                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>Retrieve the first record that match the SqlParams provided.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <param name="aspParams">Column values to be used to fetch specific records. The column name is specified without the "@". E.g. field "Name" would have a parameter name of "@Name". Multiple sql parameters in the array are joined by the AND sql keyword.</param>
    ''' <returns>A clsDrCalendar for the first matching record returned.</returns>
    ''' <remarks>This method uses the LIKE command to find matching records when the parameter value is of type string.</remarks>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrCalendar

        ' Stays Nothing when no row matches the pattern.
        GetDataRowLike = Nothing

        Try

            Dim aWhereParams As New List(Of String)
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Create the WHERE clause based on the parameters passed into this method
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' Validate the SqlParam
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add the sql param condition to the array
                If TypeOf sqlParam.Value Is String Then
                    ' Same LIKE rule as GetRecordLike: the wildcards come from the string value,
                    ' and non-string values fall through to "=".
                    aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If

            Next

            ' Append the where clause
            If aWhereParams.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", aWhereParams.ToArray())
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtCalendar As New clsDtCalendar

                        daAdapter.Fill(dtCalendar)

                        ' Check if a matching record was found
                        If dtCalendar.Rows.Count > 0 Then
                            ' Only the first matching row is kept, and without ORDER BY which row
                            ' that is depends on the server.
                            GetDataRowLike = DirectCast(dtCalendar.Rows(0), clsDrCalendar)
                        End If

                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>Retrieve a record using the specified primary key.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <param name="intCalendarID">Unique identifier to retrieve the record by.</param>
    ''' <returns>A clsDrCalendar if a match is found, otherwise Nothing.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCalendarID As Integer) As clsDrCalendar

        GetDataRow = Nothing

        Try

            ' Create and execute an Sql Select statement
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue on an Integer sends the id as SQL int.
                cmdSelect.Parameters.AddWithValue("@CalendarID", intCalendarID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                    Using dtCalendar As New clsDtCalendar

                        daAdapter.Fill(dtCalendar)

                        ' Check if a matching record was found
                        If dtCalendar.Rows.Count > 0 Then
                            ' When no row has this id, the table stays empty and the function
                            ' returns Nothing.
                            GetDataRow = DirectCast(dtCalendar.Rows(0), clsDrCalendar)
                        End If

                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>Retrieve records from the Calendar table and place them in a clsDtCalendar.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <returns>A clsDtCalendar containing the selected records.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtCalendar

        Try

            ' Create and execute an Sql Select statement
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' The table is only returned once Fill completes; any error throws instead.
                    GetDataTable = New clsDtCalendar
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>Retrieve records from the Calendar table and place them in a clsDtCalendar.</summary>
    ''' <param name="strOrderBy">Sql "order by" clause without the words "order by". e.g. "Name, FirstName desc".</param>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <returns>A clsDtCalendar containing the selected records.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtCalendar

        ' The order-by check below lets through column names, each with an optional ASC or DESC,
        ' e.g. "[CalendarDate] DESC, Name". Parentheses, quotes, semicolons and dashes fail it,
        ' so expressions and function calls cannot be sorted on. The text still goes into the SQL
        ' as written, because column names in ORDER BY cannot be passed as parameters.
        Try

            ' Only column names, brackets, commas and sort directions are allowed in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid order by clause: " & strOrderBy)

            ' Create and execute an Sql Select statement
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsDtCalendar
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>Retrieve records from the Calendar table and place them in a clsDtCalendar.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <param name="aspParams">Column values to be used to fetch specific records. The column name is specified without the "@". E.g. field "Name" would have a parameter name of "@Name". Multiple sql parameters in the array are joined by the AND sql keyword.</param>
    ''' <returns>A clsDtCalendar containing the selected records.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtCalendar

        ' An empty parameter list leaves off the WHERE and returns every row, the same as the
        ' overload without parameters.
        Try

            Dim aWhereParams As New List(Of String)
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Create the WHERE clause based on the parameters passed into this method
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' Validate the SqlParam
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add the sql param condition to the array
                aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next

            ' Append the where clause
            If aWhereParams.Count > 0 Then
                strSelect &= " WHERE " & String.Join(" AND ", aWhereParams.ToArray())
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTable = New clsDtCalendar
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>Retrieve records from the Calendar table and place them in a clsDtCalendar.</summary>
    ''' <param name="strOrderBy">Sql "order by" clause without the words "order by". e.g. "Name, FirstName desc".</param>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <param name="aspParams">Column values to be used to fetch specific records. The column name is specified without the "@". E.g. field "Name" would have a parameter name of "@Name". Multiple sql parameters in the array are joined by the AND sql keyword.</param>
    ''' <returns>A clsDtCalendar containing the selected records.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtCalendar

        Try

            Dim aWhereParams As New List(Of String)
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Create the WHERE clause based on the parameters passed into this method
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' Validate the SqlParam
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add the sql param condition to the array
                aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next

            ' Append the where clause
            If aWhereParams.Count > 0 Then
                ' Built the same way as the other filtered methods: "[Col] = @Col" joined with
                ' AND, or no WHERE at all when no parameters are given.
                strSelect &= " WHERE " & String.Join(" AND ", aWhereParams.ToArray())
            End If

            ' Only column names, brackets, commas and sort directions are allowed in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid order by clause: " & strOrderBy)

            ' ORDER BY is appended after the WHERE clause, as SQL requires, and the order-by text
            ' was checked just above.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsDtCalendar
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>Retrieve records from the Calendar table and place them in a clsDtCalendar.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <param name="aspParams">Column values to be used to fetch specific records. The column name is specified without the "@". E.g. field "Name" would have a parameter name of "@Name". Multiple sql parameters in the array are joined by the AND sql keyword.</param>
    ''' <returns>A clsDtCalendar containing the selected records.</returns>
    ''' <remarks>This method uses the LIKE command to find matching records when the parameter value is of type string.</remarks>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtCalendar

        Try

            Dim aWhereParams As New List(Of String)
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Create the WHERE clause based on the parameters passed into this method
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' Validate the SqlParam
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add the sql param condition to the array
                If TypeOf sqlParam.Value Is String Then
                    aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If

            Next

            ' Append the where clause
            If aWhereParams.Count > 0 Then
                ' With no parameters this returns the whole table. A string value without
                ' wildcards matches only that exact text.
                strSelect &= " WHERE " & String.Join(" AND ", aWhereParams.ToArray())
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTableLike = New clsDtCalendar
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>Retrieve records from the Calendar table and place them in a clsDtCalendar.</summary>
    ''' <param name="strOrderBy">Sql "order by" clause without the words "order by". e.g. "Name, FirstName desc".</param>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <param name="aspParams">Column values to be used to fetch specific records. The column name is specified without the "@". E.g. field "Name" would have a parameter name of "@Name". Multiple sql parameters in the array are joined by the AND sql keyword.</param>
    ''' <returns>A clsDtCalendar containing the selected records.</returns>
    ''' <remarks>This method uses the LIKE command to find matching records when the parameter value is of type string.</remarks>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtCalendar

        Try

            Dim aWhereParams As New List(Of String)
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Create the WHERE clause based on the parameters passed into this method
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' Validate the SqlParam
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add the sql param condition to the array
                If TypeOf sqlParam.Value Is String Then
                    aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aWhereParams.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If

            Next

            ' Append the where clause
            If aWhereParams.Count > 0 Then
                ' Mixed conditions, e.g. "... WHERE [Name] LIKE @Name AND [IsPublicHoliday] =
                ' @IsPublicHoliday", precede the ORDER BY added below.
                strSelect &= " WHERE " & String.Join(" AND ", aWhereParams.ToArray())
            End If

            ' Only column names, brackets, commas and sort directions are allowed in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid order by clause: " & strOrderBy)

            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTableLikeSort = New clsDtCalendar
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>Retrieve records from the Calendar table and place them in a clsDtCalendar.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <param name="intCalendarID">Unique identifier to retrieve the record by.</param>
    ''' <returns>A clsDtCalendar containing the selected records.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCalendarID As Integer) As clsDtCalendar

        Try

            ' Create and execute an Sql Select statement
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' When no row has this id, an empty table is returned, not Nothing.
                cmdSelect.Parameters.AddWithValue("@CalendarID", intCalendarID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTable = New clsDtCalendar
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>Retrieve records from the Calendar table and place them in a clsDtCalendar.</summary>
    ''' <param name="strOrderBy">Sql "order by" clause without the words "order by". e.g. "Name, FirstName desc".</param>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <param name="intCalendarID">Unique identifier to retrieve the record by.</param>
    ''' <returns>A clsDtCalendar containing the selected records.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCalendarID As Integer) As clsDtCalendar

        ' Filters by CalendarID and still applies the caller's ORDER BY, so the same order-by
        ' rules apply. The id is sent as a parameter; only the sort text goes into the SQL.
        Try

            ' Only column names, brackets, commas and sort directions are allowed in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid order by clause: " & strOrderBy)

            ' Create and execute an Sql Select statement
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The id is bound here after the ORDER BY text has been checked and appended.
                cmdSelect.Parameters.AddWithValue("@CalendarID", intCalendarID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsDtCalendar
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "DataSet"

    ''' <summary>Retrieve records from the Calendar table and place them in a DataSet.</summary>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <returns>A DataSet containing the selected records.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsCalendar

        Try

            ' Create and execute an Sql Select statement
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataSet = New clsDsCalendar
                    ' Rows go into the typed "Calendar" table of a new clsDsCalendar, so each call
                    ' returns a separate data set.
                    daAdapter.Fill(GetDataSet, "Calendar")
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>Retrieve records from the Calendar table and place them in a DataSet.</summary>
    ''' <param name="strOrderBy">Sql "order by" clause without the words "order by". e.g. "Name, FirstName desc".</param>
    ''' <param name="scConnection">A connection to the database which contains the Calendar table.</param>
    ''' <param name="stTransaction">An optional SqlTransaction (pass Nothing if this option is not being used).</param>
    ''' <returns>A DataSet containing the selected records.</returns>
    ''' <exception cref="ApplicationException">Thrown if any database errors occur.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsCalendar

        ' The order-by text is checked before any SQL is built. A rejected value throws here, and
        ' that exception is wrapped below like a database error.
        Try

            ' Only column names, brackets, commas and sort directions are allowed in the order by clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid order by clause: " & strOrderBy)

            ' Create and execute an Sql Select statement
            Dim strSelect As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataSetSort = New clsDsCalendar
                    ' The result is added in server order under the table name "Calendar",
                    ' matching GetDataSet.
                    daAdapter.Fill(GetDataSetSort, "Calendar")
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)

        End Try

    End Function

#End Region

End Class
