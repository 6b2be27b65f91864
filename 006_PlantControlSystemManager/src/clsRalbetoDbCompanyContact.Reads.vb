' Reads rows of the CompanyContact table into typed data sets, or a single typed row, using the
' connection string in modGlobals.Connection. Every method runs one SELECT with the same column
' list. Some add a WHERE clause built from the names of SqlParameter objects, and some add an
' ORDER BY built from the caller's sort text after it passes through CheckOrderBy. Each method
' then fills a new clsRalbetoDsCompanyContact through a SqlDataAdapter on a connection it opens
' and disposes itself, except GetDataRow, which runs on a connection the caller supplies. Errors
' reach callers as an ApplicationException wrapping the original error, except thread aborts,
' which pass through unchanged.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCompanyContact
    ''' <summary>
    ''' Retrieves all of the records from CompanyContact and returns them in a typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsCompanyContact
        ' The Try covers the connection as well as the query, so a failed Open, such as a bad
        ' connection string or an unreachable server, is also reported through the wrapping
        ' ApplicationException below.
        Try
            ' The column list is repeated word for word in every method of this class, so adding
            ' or renaming a column means editing each of these strings.
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            ' Each call gets its own connection, and End Using disposes it even when Fill throws.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The value is in seconds. A query that runs longer raises a SqlException,
                    ' which the general Catch below wraps.
                    scCommand.CommandTimeout = 15

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Assigning to the function name sets the return value, so the filled data
                        ' set is returned when the Using blocks end normally.
                        GetDataSet = New clsRalbetoDsCompanyContact
                        ' Fill puts the rows into the data set's table named "CompanyContact". If
                        ' this name did not match the typed table, the adapter would add a
                        ' separate untyped table and the typed one would stay empty.
                        daAdapter.Fill(GetDataSet, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            ' This clause must stay above the general Catch, because only the first matching Catch
            ' runs, and the general one would otherwise wrap the abort in an ApplicationException.
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is copied into the
            ' new text, so callers see both the table name and the underlying database error.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves all of the records from CompanyContact and returns them in a typed data set.
    ''' </summary>
    ''' <param name="strOrderBy">Contains the fields/direction to order the result in the form of "fieldname ASC|DESC [, ...]".</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsCompanyContact
        Try
            ' Column names and sort directions cannot be sent as query parameters, so the caller's
            ' sort text is spliced into the SQL as text. Whatever CheckOrderBy returns goes
            ' straight after ORDER BY, and because the call is inside the Try, any exception it
            ' raises is wrapped like a database error.
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact] ORDER BY " & CheckOrderBy(strOrderBy)

            ' The connection is opened only after the SQL text, including the sort part, has been
            ' built, so a sort-text error is raised before any database work.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsCompanyContact
                        daAdapter.Fill(GetDataSetSort, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the records from CompanyContact matching the parameters and returns them in a typed data set.
    ''' </summary>
    ''' <param name="aspParams">A variable array of SqlParameter objects containing aspParams and their values to pass to the query.</param>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyContact
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            ' Each parameter both supplies a value and names the column it filters. The name
            ' without its '@' becomes the bracketed column, so parameter names must match
            ' CompanyContact column names exactly.
            For Each clsParam As SqlClient.SqlParameter In aspParams
                ' Names are checked before any connection is opened, so a malformed name fails
                ' without touching the database. The ApplicationException thrown here is itself
                ' caught by the general Catch below and wrapped again, so callers find this
                ' message in the outer message and in InnerException.
                If clsParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If

                ' Trim removes '@' characters from both ends of the name. For example,
                ' "@CompanyID" produces the condition "[CompanyID] = @CompanyID".
                lstrWhere.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"}) & "] = " & clsParam.ParameterName)
            Next

            ' When no parameters are passed the list stays empty and no WHERE is added, so the
            ' call returns every row, the same as the parameterless GetDataSet.
            If lstrWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must match all of them. For example,
                ' @CompanyID and @CompanyContactInactive give "WHERE [CompanyID] = @CompanyID AND
                ' [CompanyContactInactive] = @CompanyContactInactive".
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The same objects whose names were written into the WHERE text are attached
                    ' here. The placeholder and its value both come from one ParameterName, which
                    ' keeps the SQL and the parameter collection in step.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsCompanyContact
                        daAdapter.Fill(GetDataSet, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the records from CompanyContact matching the parameters and returns them in a typed data set.
    ''' </summary>
    ''' <param name="strOrderBy">Contains the fields/direction to order the result in the form of "fieldname ASC|DESC [, ...]".</param>
    ''' <param name="aspParams">A variable array of SqlParameter objects containing aspParams and their values to pass to the query.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyContact
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            ' The filter is built exactly as in GetDataSet(ParamArray). Only the ORDER BY step
            ' after the loop differs.
            For Each clsParam As SqlClient.SqlParameter In aspParams
                If clsParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If

                lstrWhere.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"}) & "] = " & clsParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' The ORDER BY is added after the WHERE clause because SQL requires it to follow
            ' WHERE. Building it after the loop keeps that order whether or not any filter was
            ' added.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Values are sent as parameters, so they never become part of the SQL text.
                    ' Only the column names and the sort text do.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsCompanyContact
                        daAdapter.Fill(GetDataSetSort, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the records from CompanyContact matching the parameters (LIKE for strings) and returns them in a typed data set.
    ''' </summary>
    ''' <param name="aspParams">A variable array of SqlParameter objects containing aspParams and their values to pass to the query.</param>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyContact
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            ' Each parameter chooses its own operator, so one call can mix pattern matches on text
            ' columns with exact matches on other columns.
            For Each clsParam As SqlClient.SqlParameter In aspParams
                If clsParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String value gets LIKE; any other value, such as a number, date,
                ' Boolean or DBNull, gets an equality test.
                If TypeOf (clsParam.Value) Is String Then
                    ' No wildcards are added here, so the caller must put them in the value. For
                    ' example, "Sm%" for CompanyContactLastName matches "Smith" and "Smythe",
                    ' while a value without % or _ matches about as strictly as equality would.
                    lstrWhere.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & clsParam.ParameterName)
                Else
                    lstrWhere.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"}) & "] = " & clsParam.ParameterName)
                End If
            Next

            ' A mixed call such as string @CompanyContactLastName "Sm%" with integer @CompanyID 5
            ' yields "WHERE [CompanyContactLastName] LIKE @CompanyContactLastName AND [CompanyID]
            ' = @CompanyID".
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Parameter values are attached unchanged, so a wildcard inside a string value
                    ' acts as a pattern and is not escaped.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsRalbetoDsCompanyContact
                        daAdapter.Fill(GetDataSetLike, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the records from CompanyContact matching the parameters (LIKE for strings) and returns them in a typed data set.
    ''' </summary>
    ''' <param name="strOrderBy">Contains the fields/direction to order the result in the form of "fieldname ASC|DESC [, ...]".</param>
    ''' <param name="aspParams">A variable array of SqlParameter objects containing aspParams and their values to pass to the query.</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyContact
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            ' The filter is built exactly as in GetDataSetLike; the only difference is the ORDER
            ' BY appended after the loop.
            For Each clsParam As SqlClient.SqlParameter In aspParams
                If clsParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If

                If TypeOf (clsParam.Value) Is String Then
                    lstrWhere.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & clsParam.ParameterName)
                Else
                    lstrWhere.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"}) & "] = " & clsParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' CheckOrderBy runs only after the parameter loop has finished, so a bad parameter
            ' name is reported before any problem with the sort text.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsRalbetoDsCompanyContact
                        daAdapter.Fill(GetDataSetLikeSort, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the specified record and returns it in a typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intCompanyContactID As Int32) As clsRalbetoDsCompanyContact
        Try
            ' The ID is sent as a parameter rather than written into the text. The result holds
            ' every row with that ID, and an unknown ID gives an empty table, not Nothing.
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact] WHERE [CompanyContactID] = @CompanyContactID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue takes the SQL type from the Int32 argument, so the ID is sent
                    ' as an int.
                    scCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsCompanyContact
                        daAdapter.Fill(GetDataSet, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the specified record and returns it in a typed dataset.
    ''' </summary>
    ''' <param name="strOrderBy">Contains the fields/direction to order the result in the form of "fieldname ASC|DESC [, ...]".</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intCompanyContactID As Int32) As clsRalbetoDsCompanyContact
        ' The ID filter returns at most the rows for one ID, yet the sort text is still checked,
        ' and an invalid one throws. An empty one leaves the rows unsorted.
        Try
            ' The WHERE clause and the ORDER BY are joined in one string expression, so
            ' CheckOrderBy runs before the connection is opened.
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact] WHERE [CompanyContactID] = @CompanyContactID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsCompanyContact
                        daAdapter.Fill(GetDataSetSort, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the record with the specified ID and returns it in a typed dataset.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intCompanyContactID As Int32) As clsRalbetoDsCompanyContact
        Try
            ' This is the same query and parameter as GetDataSet(Int32); only the method name in
            ' the error message differs.
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact] WHERE [CompanyContactID] = @CompanyContactID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsCompanyContact
                        ' As with the other methods, a missing ID leaves the typed table empty
                        ' instead of returning Nothing, so callers test the row count.
                        daAdapter.Fill(GetRecord, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetRecord: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the records matching a set of one or more search parameters.
    ''' </summary>
    ''' <param name="aspParams">A variable array of SqlParameter objects containing aspParams and their values to pass to the query.</param>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyContact
        Try
            Dim lstrWhere As New List(Of String)
            ' Despite its name, this overload can return many rows, because the filter may match
            ' more than one contact.
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            For Each clsParam As SqlClient.SqlParameter In aspParams
                If clsParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If

                lstrWhere.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"}) & "] = " & clsParam.ParameterName)
            Next

            ' The summary says one or more parameters, but an empty call is accepted here and
            ' returns the whole table.
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsCompanyContact
                        daAdapter.Fill(GetRecord, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            ' The message names GetRecord, which tells callers' logs apart from the GetDataSet
            ' overloads that share the same query shape.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetRecord: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the records matching a set of one or more search parameters (LIKE for strings).
    ''' </summary>
    ''' <param name="aspParams">A variable array of SqlParameter objects containing aspParams and their values to pass to the query.</param>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyContact
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            For Each clsParam As SqlClient.SqlParameter In aspParams
                If clsParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
                End If

                ' Strings get LIKE and other values get equality, as in GetDataSetLike, with the
                ' same need for the caller to supply wildcards in the value.
                If TypeOf (clsParam.Value) Is String Then
                    lstrWhere.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & clsParam.ParameterName)
                Else
                    lstrWhere.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"}) & "] = " & clsParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecordLike = New clsRalbetoDsCompanyContact
                        daAdapter.Fill(GetRecordLike, "CompanyContact")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            ' Any failure, including the parameter-name check above, reaches the caller as one
            ' ApplicationException with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetRecord: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the first record of CompanyContact as a clsRalbetoDrCompanyContact class.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object containing an open connection to a Sql server.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrCompanyContact
        Try
            ' There is no WHERE or ORDER BY, so every row is read only to keep one, and which row
            ' comes first depends on the server.
            Dim strSQL As String = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

            ' The command runs on the caller's connection, and this method neither opens nor
            ' closes it. Fill opens a closed connection and closes it again afterwards, and leaves
            ' an already open connection open.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Here the typed table is filled directly instead of a data set, and it is
                    ' disposed once the first row has been taken from it.
                    Using dtCompanyContact As New clsRalbetoDtCompanyContact
                        daAdapter.Fill(dtCompanyContact)
                        ' When the table is empty the assignment is skipped and the function
                        ' returns Nothing, so callers must check for it before using the row.
                        If dtCompanyContact.Rows.Count > 0 Then
                            ' Rows(0) returns a DataRow, which is converted to
                            ' clsRalbetoDrCompanyContact when it is assigned as the return value.
                            GetDataRow = dtCompanyContact.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw 'do not log System.Threading.ThreadAbortException
        Catch ex As Exception
            ' The message names GetDataRow, so a failure on the caller's connection can be told
            ' apart from failures in the methods that open their own.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
        End Try
    End Function

End Class
