' Reads rows of the Calendar table (CalendarID, CalendarDate, Name, IsPublicHoliday) into DataSets
' through ADO.NET, with each method building one SELECT, running it through a SqlDataAdapter and
' wrapping any failure in an ApplicationException. The GetDataSet and GetRecord families run on a
' connection and transaction the caller supplies and return a new clsDsCalendar, so they can see
' uncommitted changes made in that transaction. The Fill families open and close their own
' connection from modGlobals.Connection.PcsConnectionString and load rows into a DataSet the
' caller owns. Optional filters arrive as SqlParameters whose names double as column names; the
' Like variants compare string values with LIKE, and the Sort variants append an ORDER BY built by
' OrderByTerm.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCalendar

    ''' <summary>
    ''' Returns the rows matching every supplied parameter, run on the caller's connection and
    ''' transaction. The connection must belong to the transaction when one is given, because
    ''' SqlCommand refuses to execute on a connection that has a pending transaction unless the
    ''' command is enlisted in it. With no parameters the query has no WHERE clause and returns the
    ''' whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        ' Every failure below, including the parameter-name check, lands in the second Catch, so
        ' the caller always sees an ApplicationException whose message starts with the method
        ' prefix and whose inner exception is the original error.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Each parameter name must be a column name prefixed with "@". The text after the
            ' prefix becomes the bracketed column and the full name stays as the placeholder, so
            ' "@Name" yields "[Name] = @Name". A name that matches no column passes this check but
            ' fails on the server as an invalid column.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes "@" from both ends of the name, so only the prefix is expected
                    ' to be present.
                    alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are ANDed in the order the parameters were passed. For example, @Name and
            ' @IsPublicHoliday give " WHERE [Name] = @Name AND [IsPublicHoliday] =
            ' @IsPublicHoliday".
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")

            ' The transaction argument is passed straight to the command; Nothing is acceptable
            ' only when the connection has no open transaction.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The value is in seconds, so a query running longer than 30 seconds raises a
                ' timeout that the Catch below wraps.
                sqlCommand.CommandTimeout = 30
                ' The same parameter objects that produced the WHERE text are attached here, so
                ' every placeholder has a value. ADO.NET rejects a SqlParameter that another
                ' command's collection still holds, so callers should build fresh parameters for
                ' each call.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' The function name is used as the result variable. The new dataset is created
                    ' before Fill, so even a query that matches no rows returns a dataset rather
                    ' than Nothing.
                    GetDataSet = New clsDsCalendar()
                    ' Rows go into the table named "Calendar". SqlDataAdapter.Fill opens a closed
                    ' connection for the call and closes it afterwards, and it leaves an already
                    ' open connection open.
                    sqlDataAdapter.Fill(GetDataSet, "Calendar")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so an aborting thread is not disguised as
            ' a data error by the wrapping below.
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter as GetDataSet, with the result rows ordered by the term OrderByTerm produces
    ''' from strOrderBy. The ORDER BY is appended after the optional WHERE, which is the position
    ''' SQL requires.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                       ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        ' The message in the general Catch below names GetDataSet, so logs from this method show
        ' that prefix.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Filters use equality only, so string values must match exactly here.
            ' GetDataSetLikeSort is the pattern-matching counterpart.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")
            ' strOrderBy is appended as raw SQL text, so it must be a valid ORDER BY list of
            ' column names, such as "[CalendarDate] DESC". An empty string leaves the rows
            ' unsorted.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Runs inside the caller's transaction, like GetDataSet. Only the SQL text differs.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSetSort = New clsDsCalendar()
                    sqlDataAdapter.Fill(GetDataSetSort, "Calendar")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet, except that string-valued parameters are compared with LIKE, so SQL
    ''' wildcards in the value take effect. A Name value of "Christ%" matches every name beginning
    ''' with "Christ", while an Integer or Date value still uses "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' The choice between LIKE and "=" is made per parameter from the runtime type of its
            ' Value, not from its DbType. A parameter whose Value is Nothing or DBNull.Value is
            ' not a String, so it gets "=".
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A string value with no % or _ wildcard matches only that text under the
                    ' column's collation, so LIKE then filters the same rows as "=" would.
                    If TypeOf spParam.Value Is String Then
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Mixed filters combine with AND. For example, @Name = "New%" and @IsPublicHoliday =
            ' True give " WHERE [Name] LIKE @Name AND [IsPublicHoliday] = @IsPublicHoliday".
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")

            ' The pattern travels as a parameter value rather than as SQL text, so quotes inside
            ' it cannot change the statement.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSetLike = New clsDsCalendar()
                    sqlDataAdapter.Fill(GetDataSetLike, "Calendar")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the ordering of GetDataSetSort, on the
    ''' caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' As in GetDataSetLike, each String value becomes a LIKE pattern and every other value
            ' an equality test.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")
            ' The ORDER BY follows the WHERE clause built above, or follows FROM directly when no
            ' parameters were passed.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' The message in the general Catch below names GetDataSet rather than this method.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSetLikeSort = New clsDsCalendar()
                    sqlDataAdapter.Fill(GetDataSetLikeSort, "Calendar")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches by CalendarID alone, using a fixed statement with no dynamic WHERE building. When no
    ''' row has that ID, no rows are added and the returned dataset is empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal intCalendarID As Integer) As clsDsCalendar
        Try
            Dim strSQL As String

            ' The WHERE clause is fixed, so only the placeholder value varies between calls.
            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer argument, so @CalendarID is
                ' sent as an int.
                sqlCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSet = New clsDsCalendar()
                    sqlDataAdapter.Fill(GetDataSet, "Calendar")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as the CalendarID overload of GetDataSet, and differs only in the method
    ''' prefix its error message carries. Callers must check the row count of the Calendar table,
    ''' because a missing ID produces an empty table rather than an error.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal intCalendarID As Integer) As clsDsCalendar
        Try
            Dim strSQL As String

            ' Nothing here limits the result to one row, so the dataset holds as many rows as
            ' share the ID.
            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetRecord = New clsDsCalendar()
                    sqlDataAdapter.Fill(GetRecord, "Calendar")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.GetRecord: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Equality-filtered lookup on the caller's connection and transaction. It builds its SQL
    ''' exactly as GetDataSet does and returns every matching row, not just the first.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                             ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' A missing "@" raises an exception that the Catch below rewraps with the GetRecord
            ' prefix.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters this selects the entire table, even though the method name
            ' suggests a single record.
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetRecord = New clsDsCalendar()
                    sqlDataAdapter.Fill(GetRecord, "Calendar")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.GetRecord: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The LIKE-capable counterpart of the parameter-based GetRecord. A wildcard pattern can match
    ''' several rows, and all of them are returned.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' String values become LIKE patterns; all other values, including null ones, become
            ' equality tests.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")

            ' Shares the caller's transaction, so rows inserted in that transaction but not yet
            ' committed are visible to this query.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetRecordLike = New clsDsCalendar()
                    sqlDataAdapter.Fill(GetRecordLike, "Calendar")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.GetRecord: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole Calendar table into a DataSet owned by the caller, using a private
    ''' connection opened here. Because the connection is not the caller's, this read takes no part
    ''' in any transaction the caller holds.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)
        Try
            Dim strSQL As String

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' The connection string comes from shared application state, so every Fill method
            ' reads the same database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened explicitly before the adapter runs, and both the
                ' adapter and the command are disposed before it is closed.
                scConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' The adapter writes into the caller's "Calendar" table. When that table
                        ' has a primary key, Fill refreshes rows with matching keys instead of
                        ' duplicating them; without a key, repeated calls append duplicate rows.
                        sqlDataAdapter.Fill(dsDataSet, "Calendar")
                    End Using
                End Using
                ' If an exception skips this line, the Using block still closes the connection
                ' when it disposes it.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The inner exception keeps the original SqlException, so its error number remains
            ' available to callers.
            Throw New System.ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every Calendar row, ordered by the term OrderByTerm builds from strOrderBy, into the
    ''' caller's DataSet on a private connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String

            ' No WHERE clause is possible here, so ORDER BY follows FROM directly. Ordering
            ' decides the sequence in which Fill adds rows to the table.
            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "Calendar")
                    End Using
                End Using
                ' The error prefix used below is "clsDbCalendar.Fill", shared with the unsorted
                ' overloads.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered load into the caller's DataSet on a private connection. Its parameter
    ''' rules match GetDataSet: each name is "@" followed by the column name, and the conditions are
    ''' ANDed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Validation runs before any connection is opened, so a badly named parameter fails
            ' without contacting the database.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")

            ' A new connection is opened per call, so this read sees only committed data, as
            ' allowed by the server's isolation level.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Parameters are attached only after the WHERE text has been fixed from their
                    ' names, so names and placeholders cannot diverge.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "Calendar")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered, ordered load into the caller's DataSet. WHERE is built from the
    ''' parameters first and ORDER BY is appended after it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                                        ByVal strOrderBy As String, _
                                        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Here the parameters follow strOrderBy in the argument list because a ParamArray must
            ' come last.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")
            ' Example: strOrderBy "[CalendarDate]" with @IsPublicHoliday gives "... WHERE
            ' [IsPublicHoliday] = @IsPublicHoliday ORDER BY " followed by OrderByTerm's result for
            ' that text.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "Calendar")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads rows into the caller's DataSet on a private connection, using LIKE for string-valued
    ''' parameters and "=" for all others, as GetDataSetLike does.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
                                             ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' A DateTime value for @CalendarDate is not a String, so it is compared with "=", and
            ' a date-range search is not possible through this method.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")

            ' The query text is complete before the connection opens, which keeps the time the
            ' connection is held as short as possible.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "Calendar")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE filtering of FillLike with ordering, loading into the caller's DataSet on
    ''' a private connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, _
                                            ByVal strOrderBy As String, _
                                            ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alstParams As New System.Collections.Generic.List(Of String)()

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            ' Each parameter independently chooses LIKE or "=" from its value's type, as in
            ' FillLike.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        alstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If alstParams.Count > 0 Then strSQL = strSQL & " WHERE " & Join(alstParams.ToArray, " AND ")
            ' Ordering is applied to the filtered rows, after the WHERE clause.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "Calendar")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose CalendarID equals the given value into the caller's DataSet. When no
    ''' row matches, nothing is added, and rows the table already held stay as they were.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                                    ByVal intCalendarID As Integer)
        Try
            Dim strSQL As String

            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The ID is bound as a parameter, so it is never inserted into the SQL text.
                    sqlCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "Calendar")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads rows by CalendarID into the caller's DataSet with an ORDER BY appended after the fixed
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                                     ByVal strOrderBy As String, _
                                     ByVal intCalendarID As Integer)
        Try
            Dim strSQL As String

            ' The ORDER BY term comes from OrderByTerm and is concatenated as text, while the ID
            ' stays a bound parameter.
            strSQL = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, scConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The parameter name must match the "@CalendarID" placeholder in the fixed
                    ' statement above.
                    sqlCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "Calendar")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Sub
End Class
