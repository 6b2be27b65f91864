' Reads rows of the CompanyContact table through a connection and transaction the caller supplies,
' and returns one typed row, a typed table or a typed data set. Each method builds the same
' nineteen-column SELECT and may narrow it in one of three ways: by a CompanyContactID, by
' equality on caller-supplied SqlParameters, or by LIKE for parameters whose value is a string.
' Some methods also append an ORDER BY built by OrderByTerm. The SQL text runs through a
' SqlDataAdapter with a 15-second timeout into a new object on each call, so calls share no state.
' Any failure except a thread abort reaches callers as an ApplicationException that wraps the
' original.
Partial Friend NotInheritable Class clsRalbetoDbCompanyContact

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCompanyContactID As Integer) As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDrCompanyContact object populated with the data from one row of table "CompanyContact".

        Dim strSql As String
        ' Starts as Nothing and is set only when the query returns a row. An ID with no matching
        ' row therefore returns Nothing instead of throwing, and callers must test for Nothing
        ' before reading fields.
        Dim hdDr As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact = Nothing

        ' Any failure in this block leaves through one of the two handlers below, including SQL
        ' errors, timeouts and the row cast. The Return is therefore reached only after a
        ' successful query, whether or not it found a row.
        Try

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact] " & _
                     "WHERE [CompanyContactID] = @CompanyContactID"

            ' Create the command object.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds, half of SqlCommand's default of 30. A query still
                ' running after 15 seconds raises a SqlException, which the general handler wraps.
                hdSqlCommand.CommandTimeout = 15

                ' Define the parameters and set their values.
                hdSqlCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' The typed table brings its own column definitions. Fill matches result
                    ' columns to them by name, so the SELECT order does not change where each
                    ' value lands. That order lists Wednesday after Completed.
                    Using hdDt As New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
                        ' Fill opens scConnection if it is closed and closes it again afterwards;
                        ' with a live transaction the connection is already open and stays open.
                        ' The command carries stTransaction, so the read sees that transaction's
                        ' uncommitted writes. SqlClient refuses to run the command if the
                        ' connection has a pending local transaction other than stTransaction.
                        hdSqlDataAdapter.Fill(hdDt)

                        ' Retrieve the data row.
                        If hdDt.Rows.Count > 0 Then
                            ' Only the first row is taken. The cast holds only if the typed table
                            ' builds its rows as clsRalbetoDrCompanyContact; otherwise it throws
                            ' InvalidCastException, which the handler wraps.
                            hdDr = CType(hdDt.Rows(0), clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not reported as a data error. This Catch
            ' must come before the general one because ThreadAbortException also derives from
            ' Exception.
            Throw
        Catch ex As Exception
            ' Prefixes the method and table name to the original message and keeps the original as
            ' InnerException. For example, a timeout reaches the caller as
            ' "clsRalbetoDbCompanyContact.GetDataRow: Error retrieving data from table
            ' "CompanyContact": " followed by the SqlException text.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' Either the first matching row or Nothing; no partial result can get here after a
        ' failure.
        Return hdDr

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDtCompanyContact object populated with all the data from table "CompanyContact".

        Dim strSql As String
        ' Assigned only inside the Try. If the Return is reached, Fill has run, so a successful
        ' call always returns a table, possibly with zero rows, never Nothing.
        Dim hdDt As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        ' With no WHERE clause this overload reads every row in the table. Its time and memory
        ' grow with the table.
        Try

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact]"

            ' Create the command object.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Same 15-second limit as every other read in this class. A timeout surfaces as
                ' the wrapped ApplicationException rather than as partial data.
                hdSqlCommand.CommandTimeout = 15

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A fresh typed table is made on each call and nothing is cached, so each call
                    ' reflects the table as it looks inside stTransaction at that moment.
                    hdDt = New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
                    ' The row count that Fill returns is ignored; callers read hdDt.Rows.Count
                    ' instead.
                    hdSqlDataAdapter.Fill(hdDt)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same wrapping as GetDataRow: the message names this method, and the SqlException or
            ' other cause is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' The table is not disposed here; the caller owns it from this point.
        Return hdDt

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDtCompanyContact object populated with all the data from table "CompanyContact" sorted by strOrderBy.

        Dim strSql As String
        ' Assigned only by the Fill block below, as in the unsorted overload.
        Dim hdDt As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        ' strOrderBy is spliced verbatim after "ORDER BY". It must be a complete sort list such as
        ' "[CompanyContactLastName], [CompanyContactFirstName] DESC". It is SQL text rather than a
        ' parameter, so it can name only columns and directions, never values.
        Try

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact] " & _
                     "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command object.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The ORDER BY runs on the server, so sorting a large table adds to the time
                ' counted against these 15 seconds.
                hdSqlCommand.CommandTimeout = 15

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A new empty table is created, so rows from earlier calls can never mix with
                    ' this result.
                    hdDt = New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
                    ' Fill adds rows in the order the server sends them, so the table's row index
                    ' follows the ORDER BY. A later sort on the table's DefaultView changes only
                    ' the view, not Rows.
                    hdSqlDataAdapter.Fill(hdDt)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in every method here.
            Throw
        Catch ex As Exception
            ' The original exception stays available as InnerException for callers that need the
            ' SQL error number.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' Returned to the caller, who then owns the table.
        Return hdDt

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDtCompanyContact object populated with the data from table "CompanyContact" matching the specified parameters.

        Dim strSql As String
        ' Loop variable for the parameter scan below. Its name and Value are read but never
        ' changed.
        Dim spParam As SqlClient.SqlParameter
        ' Assigned only inside the Using block; the Return is reached only after Fill succeeds.
        Dim hdDt As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        ' The '@' check below throws inside this Try, so it too is re-wrapped by the general
        ' handler.
        Try

            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim aryWhere As New List(Of String)

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact]"

            ' Define the WHERE clause.
            For Each spParam In aspParams
                ' The parameter name serves both as the SQL placeholder and as the column name, so
                ' it must begin with '@'. A Nothing element in aspParams fails here with
                ' NullReferenceException, which is then wrapped like any other error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This exception is itself caught by the general handler. The caller therefore
                    ' sees an ApplicationException prefixed with this method's name, with this
                    ' message as the InnerException's text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends to get the column name. For example,
                ' "@CompanyID" produces "[CompanyID] = @CompanyID". The remainder must name a real
                ' CompanyContact column, or the server rejects the query as an invalid column
                ' name.
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and the result is the whole table, the
            ' same as the two-argument overload.
            If aryWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must meet all of them. For example,
                ' @CompanyID = 5 plus @CompanyContactInactive = False gives "WHERE [CompanyID] =
                ' @CompanyID AND [CompanyContactInactive] = @CompanyContactInactive". A parameter
                ' whose value is DBNull matches no rows through "=" under SQL Server's default
                ' ANSI_NULLS setting.
                strSql += " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' Create the command object and assign any parameters.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The same 15-second limit as the other reads; a filtered read is still subject to
                ' it.
                hdSqlCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects join this command's collection as they are, so
                ' each placeholder in the WHERE text gets the value of the object it came from. A
                ' SqlParameter can belong to only one parameter collection at a time.
                hdSqlCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A fresh table is created for each call, so results never accumulate across
                    ' calls.
                    hdDt = New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
                    ' Columns are matched by name as in GetDataRow. Rows arrive in whatever order
                    ' the server chooses, because this overload adds no ORDER BY.
                    hdSqlDataAdapter.Fill(hdDt)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Both SQL failures and the '@' check end up here and reach the caller as one
            ' ApplicationException with the cause inside.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' The table may be empty when no row meets every condition.
        Return hdDt

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDtCompanyContact object populated with the data from table "CompanyContact"
        '                    matching the specified parameters, sorted by strOrderBy.

        Dim strSql As String
        ' Read-only loop variable for building the WHERE text.
        Dim spParam As SqlClient.SqlParameter
        ' Set only after the query succeeds.
        Dim hdDt As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        ' The name check and OrderByTerm both run inside this Try, so any exception they raise is
        ' wrapped too.
        Try

            ' One condition per parameter, in call order.
            Dim aryWhere As New List(Of String)

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact]"

            ' Define the WHERE clause.
            For Each spParam In aspParams
                ' Same rule as the unsorted overload: the name doubles as the column name and must
                ' begin with '@'.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Re-wrapped by the general handler below before the caller sees it.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@CompanyContactCompleted" becomes "[CompanyContactCompleted] =
                ' @CompanyContactCompleted". Only equality tests are built here, whatever the
                ' parameter's type.
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause has to be appended before the ORDER BY, because SQL requires ORDER
            ' BY to come last.
            If aryWhere.Count > 0 Then
                ' With one parameter the text reads "... FROM [CompanyContact] WHERE [CompanyID] =
                ' @CompanyID ORDER BY " followed by the OrderByTerm result. With none, the ORDER
                ' BY follows FROM directly.
                strSql += " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause.
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command object and assign any parameters.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The server-side sort counts against the same 15-second limit.
                hdSqlCommand.CommandTimeout = 15
                ' The parameters are added only after the full text, ORDER BY included, is fixed.
                ' Their names match the placeholders the loop wrote.
                hdSqlCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A new empty table for this call only.
                    hdDt = New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
                    ' Rows are added in ORDER BY order.
                    hdSqlDataAdapter.Fill(hdDt)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' Rows are filtered and sorted; the table may be empty.
        Return hdDt

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDtCompanyContact object populated with the data from table "CompanyContact"
        '                    where string fields match those specified in the parameters.

        Dim strSql As String
        ' Loop variable. Both its name and the runtime type of its Value are read below.
        Dim spParam As SqlClient.SqlParameter
        ' Assigned only by the successful Fill.
        Dim hdDt As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        ' The '@' check and the condition building run inside this Try, so their errors are
        ' wrapped.
        Try

            ' One condition per parameter, either LIKE or "=", in call order.
            Dim aryWhere As New List(Of String)

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact]"

            ' Define the WHERE clause.
            For Each spParam In aspParams
                ' The name must begin with '@' because it also supplies the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Caught and re-wrapped by the general handler below.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A parameter typed NVarChar but holding DBNull or Nothing therefore
                ' gets "=".
                If TypeOf spParam.Value Is String Then
                    ' With LIKE, % and _ inside the value act as wildcards. For example,
                    ' @CompanyContactLastName = "Sm%" keeps last names starting with "Sm". A
                    ' string without wildcards matches whole values only, as equality would, under
                    ' the column's collation.
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, booleans, dates, DBNull and Nothing all get an exact "=" test, as
                    ' in GetDataTable.
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, every row is returned.
            If aryWhere.Count > 0 Then
                ' LIKE and "=" conditions mix freely under AND. For example: "WHERE
                ' [CompanyContactLastName] LIKE @CompanyContactLastName AND
                ' [CompanyContactInactive] = @CompanyContactInactive".
                strSql += " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' Create the command object and assign any parameters.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' LIKE patterns that start with % can force a full scan, and that scan still
                ' counts against this 15-second limit.
                hdSqlCommand.CommandTimeout = 15
                ' The values added here are what the LIKE patterns compare against; wildcards are
                ' not escaped.
                hdSqlCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A new table per call.
                    hdDt = New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
                    ' Rows arrive unsorted, because this overload has no ORDER BY.
                    hdSqlDataAdapter.Fill(hdDt)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Keeps the cause as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' Every row returned satisfies every condition built above.
        Return hdDt

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDtCompanyContact object populated with the data from table "CompanyContact"
        '                    where string fields match those specified in the parameters, sorted by strOrderBy.

        Dim strSql As String
        ' Loop variable whose Value type selects LIKE or "=".
        Dim spParam As SqlClient.SqlParameter
        ' Assigned only after the query succeeds.
        Dim hdDt As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        ' Errors from the loop and from OrderByTerm are wrapped the same way as SQL errors.
        Try

            ' Conditions are collected in parameter order.
            Dim aryWhere As New List(Of String)

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact]"

            ' Define the WHERE clause.
            For Each spParam In aspParams
                ' The '@' rule is shared with every parameter-driven method here.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Reaches the caller wrapped inside the general handler's
                    ' ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataTableLike, only a String Value gets LIKE.
                If TypeOf spParam.Value Is String Then
                    ' For example, "@CompanyEmail" holding "%@%" becomes "[CompanyEmail] LIKE
                    ' @CompanyEmail" and keeps rows whose email contains '@'.
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values are compared exactly.
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no filter; the sort still applies.
            If aryWhere.Count > 0 Then
                ' Conditions are ANDed before the ORDER BY is added.
                strSql += " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause.
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command object and assign any parameters.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The filter and the sort both count against the 15-second limit.
                hdSqlCommand.CommandTimeout = 15
                ' The parameters are attached only after the SQL text is complete.
                hdSqlCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A fresh table per call.
                    hdDt = New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
                    ' Rows are added in the server's sorted order.
                    hdSqlDataAdapter.Fill(hdDt)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' Filtered and sorted rows, or an empty table.
        Return hdDt

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCompanyContactID As Integer) As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDtCompanyContact object populated with all the data from table "CompanyContact",
        '                    containing a record with primary key intCompanyContactID.

        Dim strSql As String
        ' Set only after Fill succeeds.
        Dim hdDt As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        ' Runs the same query as GetDataRow but returns the whole table instead of a single row.
        Try

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact] " & _
                     "WHERE [CompanyContactID] = @CompanyContactID"

            ' Create the command object and assign any parameters.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Same 15-second limit.
                hdSqlCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument, which matches an
                ' integer key column without a conversion.
                hdSqlCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A new table per call.
                    hdDt = New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
                    ' Only rows whose CompanyContactID equals the argument are loaded. An unknown
                    ' ID gives an empty table rather than Nothing.
                    hdSqlDataAdapter.Fill(hdDt)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' Zero or more rows, all with the requested ID.
        Return hdDt

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCompanyContactID As Integer) As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDtCompanyContact object populated with all the data from table "CompanyContact",
        '                    contiaining a record with primary key intCompanyContactID, sorted by strOrderBy.

        Dim strSql As String
        ' Assigned only by the successful Fill below.
        Dim hdDt As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

        ' OrderByTerm runs inside this Try, so any exception it throws is wrapped as well.
        Try

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact] " & _
                     "WHERE [CompanyContactID] = @CompanyContactID " & _
                     "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command object and assign any parameters.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Same 15-second limit.
                hdSqlCommand.CommandTimeout = 15
                ' The placeholder is fixed in the text above, so the parameter name has to be
                ' exactly "@CompanyContactID".
                hdSqlCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A fresh table.
                    hdDt = New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
                    ' The ORDER BY changes the result only when more than one row shares the
                    ' requested ID.
                    hdSqlDataAdapter.Fill(hdDt)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Not wrapped.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' Rows with the requested ID, in the sorted order.
        Return hdDt

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDsCompanyContact object populated with all the data from table "CompanyContact".

        Dim strSql As String
        ' The data set is created only after the SQL text is built, and only returned after Fill
        ' succeeds.
        Dim hdDs As clsRalbetoDsCompanyContact

        ' Full-table read into a data set instead of a standalone table.
        Try

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact]"

            ' Create the command object.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Same 15-second limit.
                hdSqlCommand.CommandTimeout = 15

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A new data set is made on each call, so tables in earlier results are never
                    ' touched.
                    hdDs = New clsRalbetoDsCompanyContact
                    ' Rows land in the data set table named "CompanyContact". If
                    ' clsRalbetoDsCompanyContact defines a table by that name it is filled; otherwise
                    ' Fill adds a new untyped one. A different name here would leave the typed
                    ' table empty.
                    hdSqlDataAdapter.Fill(hdDs, "CompanyContact")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The message names GetDataSet and keeps the cause as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' The caller owns the data set and its tables.
        Return hdDs

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDsCompanyContact object populated with all the data from table "CompanyContact" sorted by strOrderBy.

        Dim strSql As String
        ' Set only after the sorted Fill succeeds.
        Dim hdDs As clsRalbetoDsCompanyContact

        ' strOrderBy is inserted verbatim after "ORDER BY"; an empty value leaves the rows
        ' unsorted.
        Try

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact] " & _
                     "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command object.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The full-table sort counts against the same 15 seconds.
                hdSqlCommand.CommandTimeout = 15

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A new data set on each call.
                    hdDs = New clsRalbetoDsCompanyContact
                    ' Fills the same "CompanyContact" table name as GetDataSet, so callers find
                    ' the rows in the same place, in sorted order.
                    hdSqlDataAdapter.Fill(hdDs, "CompanyContact")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Not wrapped.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' A data set holding every row, sorted.
        Return hdDs

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDsCompanyContact object populated with the data from table "CompanyContact" matching the specified parameters.

        Dim strSql As String
        ' Loop variable; its name supplies both the placeholder and the column name.
        Dim spParam As SqlClient.SqlParameter
        ' Assigned only inside the Fill block.
        Dim hdDs As clsRalbetoDsCompanyContact

        ' The '@' check throws inside this Try and is re-wrapped.
        Try

            ' One equality condition per parameter.
            Dim aryWhere As New List(Of String)

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact]"

            ' Define the WHERE clause.
            For Each spParam In aspParams
                ' Same '@' rule as GetDataTable with parameters.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Re-wrapped by the general handler before reaching the caller.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@CompanyID" becomes "[CompanyID] = @CompanyID". The remainder must
                ' be a real column name.
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, the data set receives every row.
            If aryWhere.Count > 0 Then
                ' Conditions are ANDed, as in the table-returning overload.
                strSql += " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' Create the command object and assign any parameters.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Same 15-second limit.
                hdSqlCommand.CommandTimeout = 15
                ' The caller's parameter objects join this command's collection, and their names
                ' match the WHERE placeholders.
                hdSqlCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A fresh data set.
                    hdDs = New clsRalbetoDsCompanyContact
                    ' Fills the same "CompanyContact" table name as the other data-set reads.
                    hdSqlDataAdapter.Fill(hdDs, "CompanyContact")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Not wrapped.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' Filtered rows, held in a data set.
        Return hdDs

    End Function

    '---------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyContact

        '     Purpose:       Retrieve a clsRalbetoDsCompanyContact object populated with the data from table "CompanyContact"
        '                    matching the specified parameters, sorted by strOrderBy.

        Dim strSql As String
        ' Loop variable for the equality conditions.
        Dim spParam As SqlClient.SqlParameter
        ' Assigned only after a successful Fill.
        Dim hdDs As clsRalbetoDsCompanyContact

        ' Errors from the loop, from OrderByTerm and from SQL are all wrapped the same way.
        Try

            ' Conditions are collected in parameter order.
            Dim aryWhere As New List(Of String)

            ' Build the SQL SELECT statement.
            strSql = "SELECT [CompanyContactID], " & _
                            "[CompanyID], " & _
                            "[CompanyContactFirstName], " & _
                            "[CompanyContactLastName], " & _
                            "[CompanyContactNo], " & _
                            "[CompanyFaxNo], " & _
                            "[CompanyEmail], " & _
                            "[CompanyContactInactive], " & _
                            "[CompanyContactSunday], " & _
                            "[CompanyContactMonday], " & _
                            "[CompanyContactTuesday], " & _
                            "[CompanyContactThursday], " & _
                            "[CompanyContactFriday], " & _
                            "[CompanyContactSaturday], " & _
                            "[CompanyContactCompleted], " & _
                            "[CompanyContactWednesday], " & _
                            "[CompanyContactAnotherCallDateTime], " & _
                            "[CompanyContactCallTime], " & _
                            "[CompanyContactMobile] " & _
                     "FROM [CompanyContact]"

            ' Define the WHERE clause.
            For Each spParam In aspParams
                ' The name must begin with '@' because it also supplies the column.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Wrapped again by the handler below.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only; this data-set overload has no LIKE variant.
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' No parameters means no WHERE clause, but the ORDER BY is still appended.
            If aryWhere.Count > 0 Then
                ' The WHERE clause comes before the ORDER BY appended next.
                strSql += " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause.
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the command object and assign any parameters.
            Using hdSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The filter and the sort both count against the 15-second limit.
                hdSqlCommand.CommandTimeout = 15
                ' The parameters are attached after the text is final.
                hdSqlCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter and fill the data table.
                Using hdSqlDataAdapter As New SqlClient.SqlDataAdapter(hdSqlCommand)
                    ' A new data set on each call.
                    hdDs = New clsRalbetoDsCompanyContact
                    ' Sorted, filtered rows go into the "CompanyContact" table.
                    hdSqlDataAdapter.Fill(hdDs, "CompanyContact")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The message names GetDataSet and keeps the cause as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try

        ' A data set holding the filtered rows in sorted order.
        Return hdDs

    End Function

End Class
