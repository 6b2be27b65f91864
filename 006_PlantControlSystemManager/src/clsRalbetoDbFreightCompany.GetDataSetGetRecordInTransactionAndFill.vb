' Reads rows from the FreightCompany table, always the same three columns, and delivers them
' either as a new clsRalbetoDsFreightCompany or by filling a DataSet the caller supplies. The
' functions run on the caller's connection and transaction, while the Fill subs open their own
' connection from Connection.RalbetoConnectionString. Filtered variants turn each SqlParameter's
' name into a column test joined with AND, LIKE variants switch string values to LIKE, and Sort
' variants check the caller's sort text against SortListOrBlankPattern before appending
' OrderByTerm's result. Every failure other than a thread abort, including the validation errors
' thrown inside each Try, is rethrown as an ApplicationException with the original kept as
' InnerException.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsRalbetoDbFreightCompany

#Region "Methods"

    ''' <summary>
    ''' Returns every row of FreightCompany in a new clsRalbetoDsFreightCompany, with no WHERE and
    ''' no ORDER BY, so SQL Server gives no guarantee about row order. Because the command is bound
    ''' to stTransaction, the read sees changes that transaction has made but not yet committed. The
    ''' transaction must belong to scConnection, or the command fails when it runs.
    ''' </summary>
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction _
                ) As clsRalbetoDsFreightCompany
        ' ** Retrieve all records from the table.

        Try
            Dim strSQL As String = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"


            ' When scConnection has a pending local transaction, SqlClient requires the command to
            ' carry it; passing Nothing for stTransaction works only on a connection with no open
            ' transaction.
            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds; a query that runs longer raises a SqlException, which
                ' the Catch below wraps.
                sqcCommand.CommandTimeout = 15

                ' The adapter opens scConnection itself if it is closed and closes it again
                ' afterwards; a connection that is already open, as it must be when a transaction
                ' is used, is left open.
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    ' Assigning to the function name sets the return value; if Fill then throws,
                    ' the exception propagates and the caller receives no data set.
                    GetDataSet = New clsRalbetoDsFreightCompany

                    ' Rows go into the data set's table named FreightCompany, which Fill creates
                    ' if the data set has none by that name.
                    sdaAdapter.Fill(GetDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            ' A thread abort is passed up unchanged rather than being wrapped like other errors.
            Throw
        Catch excError As Exception
            ' The message names the method and the table, and the original exception is kept as
            ' InnerException, so a caller catching ApplicationException can still reach the
            ' underlying SqlException.
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataSet but sorted by strOrderBy. The check runs inside the Try,
    ''' so a rejected sort text reaches the caller wrapped by the Catch below, with "Invalid sort
    ''' expression." as the inner exception's message.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction _
                ) As clsRalbetoDsFreightCompany
        ' ** Retrieve all records from the table.

        Try
            ' The pattern allows only column names, each with an optional ASC or DESC, e.g.
            ' "[FreightCompanyDescription] DESC, FreightCompanyID". Quotes, semicolons, dashes
            ' and parentheses are rejected because the text is appended to the SQL as it
            ' stands.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression.")
            End If

            ' A Nothing strOrderBy skips the pattern check and is handed to OrderByTerm as it
            ' stands; whatever OrderByTerm returns is appended after " ORDER BY " with no further
            ' check here.
            Dim strSQL As String = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] ORDER BY " & OrderByTerm(strOrderBy)


            ' The validation above has already finished, so no command is created when the sort
            ' text is rejected.
            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqcCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    GetDataSetSort = New clsRalbetoDsFreightCompany

                    ' The rows arrive in the order the ORDER BY clause gives, and the new data set
                    ' keeps that order in its FreightCompany table.
                    sdaAdapter.Fill(GetDataSetSort, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Filters by equality on one column per parameter: each parameter's name, without its '@', is
    ''' the column it tests, and its value travels as a real SQL parameter instead of being pasted
    ''' into the text. With no parameters the query has no WHERE clause and returns every row, like
    ''' the first overload.
    ''' </summary>
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter _
                ) As clsRalbetoDsFreightCompany
        ' ** Retrieve records from the table based on the given parameters.

        Try
            Dim strSQL As String
            ' Holds one condition per parameter, in the order the caller passed them; they are
            ' joined with AND below.
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                ' A name without a leading '@' is rejected before any SQL runs, because the same
                ' name appears in the text both as the column and as the placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: a parameter named "@FreightCompanyActive" yields
                ' "[FreightCompanyActive] = @FreightCompanyActive". Trim strips '@' from both ends
                ' of the name, so the name must match a column of FreightCompany or the server
                ' rejects the query.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                ' Two parameters, @FreightCompanyID and @FreightCompanyActive, give " WHERE
                ' [FreightCompanyID] = @FreightCompanyID AND [FreightCompanyActive] =
                ' @FreightCompanyActive". Join is the Visual Basic string function.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqcCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached, so their names match the
                ' placeholders built above; a parameter that already belongs to another command's
                ' collection makes AddRange throw, which the Catch below wraps.
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    GetDataSet = New clsRalbetoDsFreightCompany

                    ' An empty result still returns a data set; its FreightCompany table simply
                    ' has no rows.
                    sdaAdapter.Fill(GetDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter of the previous overload with the ordering of GetDataSetSort.
    ''' The WHERE text is built before the sort text is checked, so a bad parameter name is reported
    ''' ahead of a bad sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter _
                ) As clsRalbetoDsFreightCompany
        ' ** Retrieve records from the table based on the given parameters.

        Try
            Dim strSQL As String
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' The check comes after the WHERE clause is built but before the command exists, so no
            ' SQL is sent when the sort text is rejected.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression.")
            End If

            ' ORDER BY must follow WHERE in SQL. With one filter on @FreightCompanyID the text
            ' becomes "... WHERE [FreightCompanyID] = @FreightCompanyID ORDER BY " followed by
            ' OrderByTerm's result.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqcCommand.CommandTimeout = 15
                ' The parameters are attached after the full text is built; the ORDER BY part
                ' refers to none of them.
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    GetDataSetSort = New clsRalbetoDsFreightCompany

                    sdaAdapter.Fill(GetDataSetSort, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Like the filtered GetDataSet, except that a parameter whose Value is a String is compared
    ''' with LIKE. No wildcards are added here, so the caller puts '%' or '_' in the value; a string
    ''' without them matches only the whole text.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter _
                ) As clsRalbetoDsFreightCompany
        ' ** Retrieve records from the table based on the given parameters, but use the LIKE comparison for string parameters.

        Try
            Dim strSQL As String
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' An Int32 or Boolean value, or a Value of Nothing or DBNull, fails this test and
                ' falls through to the "=" branch.
                If TypeOf (spParam.Value) Is String Then    ' ** Guard on the .Value, not the .SqlDbType as the type might not be set.
                    ' Example: "@FreightCompanyDescription" with the value "North%" gives
                    ' "[FreightCompanyDescription] LIKE @FreightCompanyDescription", which matches
                    ' descriptions that start with "North".
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                ' Mixed parameters combine freely, for example a LIKE test on the description AND
                ' an equality test on the active flag.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqcCommand.CommandTimeout = 15
                ' The LIKE pattern stays inside the parameter value, so wildcard characters in it
                ' never alter the SQL text.
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    GetDataSetLike = New clsRalbetoDsFreightCompany

                    sdaAdapter.Fill(GetDataSetLike, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Applies the LIKE filtering of GetDataSetLike, then the checked ORDER BY used by the other
    ''' sort functions, in that order.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter _
                ) As clsRalbetoDsFreightCompany
        ' ** Retrieve records from the table based on the given parameters, but use the LIKE comparison for string parameters.

        Try
            Dim strSQL As String
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then    ' ** Guard on the .Value, not the .SqlDbType as the type might not be set.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' As in the other sort variants, a Nothing strOrderBy bypasses this check.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression.")
            End If

            ' Appended last, after any WHERE clause, so the sort applies to the filtered rows.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqcCommand.CommandTimeout = 15
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    GetDataSetLikeSort = New clsRalbetoDsFreightCompany

                    sdaAdapter.Fill(GetDataSetLikeSort, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Looks up rows whose FreightCompanyID equals the given value through a fixed, parameterised
    ''' query, so no name checks or text building are needed. When no row matches, the returned data
    ''' set is empty, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal intFreightCompanyID As Int32) As clsRalbetoDsFreightCompany
        ' ** Get records for the given parameters.

        Try
            Dim strSQL As String = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"


            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqcCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Int32 argument, matching the
                ' placeholder in the fixed text.
                sqcCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    GetDataSet = New clsRalbetoDsFreightCompany

                    sdaAdapter.Fill(GetDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as the ID overload of GetDataSet; only the method name in a wrapped
    ''' error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal intFreightCompanyID As Int32) As clsRalbetoDsFreightCompany
        ' ** Get records for the given parameters.

        Try
            Dim strSQL As String = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"


            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqcCommand.CommandTimeout = 15
                sqcCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    GetRecord = New clsRalbetoDsFreightCompany

                    ' Nothing here limits the result to one row; every row with the given ID is
                    ' loaded.
                    sdaAdapter.Fill(GetRecord, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetRecord: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Builds its SQL exactly as the equality-filtered GetDataSet does and reports errors under
    ''' GetRecord. The result is not limited to one row: it holds every match, or every row when no
    ''' parameters are passed.
    ''' </summary>
    Friend Shared Function GetRecord( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter _
                ) As clsRalbetoDsFreightCompany
        ' ** Get records for the given parameters.

        Try
            Dim strSQL As String
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name is taken from the parameter name, so "@FreightCompanyID" filters
                ' on [FreightCompanyID].
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqcCommand.CommandTimeout = 15
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    GetRecord = New clsRalbetoDsFreightCompany

                    sdaAdapter.Fill(GetRecord, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetRecord: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Same LIKE handling as GetDataSetLike, reported under GetRecord in error messages; a String
    ''' value is matched with LIKE, any other value with "=".
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter _
                                     ) As clsRalbetoDsFreightCompany
        ' ** Get records for the given parameters.

        Try
            Dim strSQL As String
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then    ' ** Guard on the .Value, not the .SqlDbType as the type might not be set.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqcCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqcCommand.CommandTimeout = 15
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    GetRecordLike = New clsRalbetoDsFreightCompany

                    sdaAdapter.Fill(GetRecordLike, "FreightCompany")
                End Using
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbFreightCompany.GetRecord: Error retrieving data from table ""FreightCompany"": " _
            & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Fills the caller's data set over a new connection built from
    ''' Connection.RalbetoConnectionString. It therefore runs outside any transaction the caller
    ''' holds.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' ** Retrieve all records.

        Try
            Dim strSQL As String = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"


            ' The connection lives only for this call; Using disposes it, which also closes it
            ' when an error skips the Close below.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Opened before the adapter runs, so the adapter leaves it open and the explicit
                ' Close below ends it.
                scConnection.Open()
                Using sqcCommand As New SqlCommand(strSQL, scConnection)
                    sqcCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                        ' Rows are added to the caller's data set under the table name
                        ' FreightCompany. If that table already exists and has a primary key, rows
                        ' with matching keys are refreshed instead of duplicated; without a key
                        ' they are appended, so calling Fill twice can double the rows.
                        sdaAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using
                End Using
                ' Reached only when everything succeeds; on an error, disposal at End Using closes
                ' the connection instead.
                scConnection.Close()
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " _
                & excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' Sorted version of Fill. The sort text is checked before any connection is opened, so a
    ''' rejected expression costs no trip to the database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' ** Retrieve all records.

        Try
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression.")
            End If

            ' Built after the check, so only text that passed the pattern, or Nothing, reaches
            ' OrderByTerm.
            Dim strSQL As String = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] ORDER BY " & OrderByTerm(strOrderBy)


            ' A new connection for each call, outside any transaction the caller may hold.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqcCommand As New SqlCommand(strSQL, scConnection)
                    sqcCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                        ' The rows are added in ORDER BY order, after any rows the caller's
                        ' FreightCompany table already holds.
                        sdaAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " _
                & excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' Equality-filtered Fill over its own connection. The SQL is built exactly as in the filtered
    ''' GetDataSet and before the connection is opened, so a bad parameter name never opens a
    ''' connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal ParamArray aspParams() As SqlParameter)
        ' ** Retrieve records based on the given parameters.

        Try
            Dim strSQL As String
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                ' With no parameters the WHERE clause is left out and every row is added to the
                ' caller's data set.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqcCommand As New SqlCommand(strSQL, scConnection)
                    sqcCommand.CommandTimeout = 15
                    ' Attaching the caller's parameters ties them to this command's collection
                    ' until it is disposed.
                    sqcCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                        sdaAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " _
                & excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' Filtered, sorted Fill over its own connection: the WHERE clause is built first, then the
    ''' sort text is checked, then the connection is opened.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal ParamArray aspParams() As SqlParameter)
        ' ** Retrieve records based on the given parameters.

        Try
            Dim strSQL As String
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' A rejected sort text throws here, before the connection below is created.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression.")
            End If

            ' The ORDER BY clause goes after the WHERE clause, if there is one.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqcCommand As New SqlCommand(strSQL, scConnection)
                    sqcCommand.CommandTimeout = 15
                    ' The parameters match the placeholders in the WHERE text; the ORDER BY part
                    ' uses none.
                    sqcCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                        sdaAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " _
                & excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' LIKE-filtered Fill over its own connection; String values are matched with LIKE, all other
    ''' values with "=".
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal ParamArray aspParams() As SqlParameter)
        ' ** Retrieve records based on the given parameters.

        Try
            Dim strSQL As String
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Decided on the value's run-time type, so a string parameter with SqlDbType left
                ' unset still gets LIKE.
                If TypeOf (spParam.Value) Is String Then    ' ** Guard on the .Value, not the .SqlDbType as the type might not be set.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqcCommand As New SqlCommand(strSQL, scConnection)
                    sqcCommand.CommandTimeout = 15
                    ' Wildcards stay inside the parameter values and never change the SQL text.
                    sqcCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                        sdaAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " _
                & excError.Message, excError)
        End Try

    End Sub

    ''' <summary>
    ''' The fullest variant: LIKE filters, then the checked sort, then a private connection that
    ''' fills the caller's data set.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal ParamArray aspParams() As SqlParameter)
        ' ** Retrieve records based on the given parameters.

        Try
            Dim strSQL As String
            Dim lstParams As New List(Of String)

            strSQL = _
                "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' ** Use the params passed in.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then    ' ** Guard on the .Value, not the .SqlDbType as the type might not be set.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' As elsewhere, the sort check follows the filter building, so a bad parameter name is
            ' reported first.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression.")
            End If

            ' Example: one LIKE filter on the description produces "... WHERE
            ' [FreightCompanyDescription] LIKE @FreightCompanyDescription ORDER BY " followed by
            ' OrderByTerm's result.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqcCommand As New SqlCommand(strSQL, scConnection)
                    sqcCommand.CommandTimeout = 15
                    sqcCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                        sdaAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using
                End Using
                ' Any error on the way here still closes the connection through End Using.
                scConnection.Close()
            End Using
        Catch thrError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " _
                & excError.Message, excError)
        End Try

    End Sub

#End Region

End Class
