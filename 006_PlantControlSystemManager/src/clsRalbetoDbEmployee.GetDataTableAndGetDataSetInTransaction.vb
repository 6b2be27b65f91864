' Reads the Employee table through a connection and transaction that the caller supplies, and
' returns the rows either in a clsRalbetoDtEmployee table or in the "Employee" table of a
' clsRalbetoDsEmployee data set. Every method builds the same fourteen-column SELECT, then may add
' a WHERE clause built from the names of the SqlParameter values passed in, and may add an ORDER
' BY clause whose text comes from OrderByTerm. The Like variants compare string-valued parameters
' with LIKE and all other values with =, while the plain filtered variants use = for every
' parameter. Each call creates and disposes its own command and adapter with a 15-second timeout,
' so nothing is kept between calls, and the connection and transaction stay with the caller. Any
' failure other than a thread abort leaves as an ApplicationException that holds the original
' exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbEmployee

#Region "Get Data Table Methods"

    ''' <summary>
    ''' Returns every Employee row, unfiltered and in whatever order the server produces, because
    ''' the statement has neither WHERE nor ORDER BY. When a call passes only a connection and a
    ''' transaction, Visual Basic picks this overload over the ParamArray one, because it prefers
    ''' candidates that need no ParamArray expansion.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtEmployee
        Dim stSQL As String
        ' Assigned only inside the Try. Every failure path throws, so the Return at the end is
        ' reached only after a successful Fill.
        Dim dtTable As clsRalbetoDtEmployee

        ' The first handler rethrows a ThreadAbortException unchanged so that it is not wrapped.
        ' Every other exception is rethrown as an ApplicationException with the original as
        ' InnerException, so the SqlException and its details stay reachable.
        Try
            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                ' The timeout is in seconds (the SqlCommand default is 30). A query that runs
                ' longer makes Fill raise a SqlException, which the handler rewraps. The command
                ' is enlisted in stTransaction. If the connection has a pending local transaction,
                ' SqlClient refuses a command that is not given that transaction, so Nothing is
                ' acceptable only when no transaction is open.
                scCommand.CommandTimeout = 15

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill table.
                    dtTable = New clsRalbetoDtEmployee
                    ' Fill matches result columns to the typed table's columns by name, so the
                    ' column names in the SELECT must stay in step with clsRalbetoDtEmployee. A
                    ' closed connection is opened and closed again by Fill, while an open one, as
                    ' it must be when a transaction exists, is left open. When no rows come back
                    ' the result is an empty table, not Nothing.
                    sdAdapter.Fill(dtTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dtTable
    End Function


    ''' <summary>
    ''' Runs the same query as the unfiltered GetDataTable and appends the result of
    ''' OrderByTerm(strOrderBy) after ORDER BY. That text becomes part of the statement, so the
    ''' query runs only when it forms a valid order list for the Employee columns. A bad term
    ''' surfaces as a SqlException wrapped in ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                            As clsRalbetoDtEmployee
        Dim stSQL As String
        Dim dtTable As clsRalbetoDtEmployee

        Try
            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill table.
                    dtTable = New clsRalbetoDtEmployee
                    ' Fill appends rows in the order the server returns them, so row index 0 of
                    ' the table is the first row under the requested ordering.
                    sdAdapter.Fill(dtTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dtTable
    End Function


    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDtEmployee
        Dim stSQL As String
        ' Holds one condition text per parameter in the order the arguments were given; the
        ' conditions are joined with AND further down.
        Dim alQuery As List(Of String)
        Dim dtTable As clsRalbetoDtEmployee

        Try
            ' Initialize array list.
            alQuery = New List(Of String)

            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Add filter parameters.
            For Each spParam As SqlParameter In aspParams
                ' The name without its '@' becomes the column name, so a name lacking the prefix
                ' is rejected before any SQL is sent. Because this exception is thrown inside the
                ' Try, the general handler wraps it again, and callers see the "Error retrieving
                ' data" message with this one as the inner exception.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name and brackets quote the rest as an
                ' identifier. For example, "@EmployeeLastName" adds "[EmployeeLastName] =
                ' @EmployeeLastName". If "@EmployeeInactive" is also passed, the final text is
                ' WHERE [EmployeeLastName] = @EmployeeLastName AND [EmployeeInactive] =
                ' @EmployeeInactive.
                alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & _
                           " = " & spParam.ParameterName)
            Next
            ' With zero parameters the list is empty and WHERE is left out entirely, since " WHERE
            ' " followed by nothing would not be valid SQL.
            If alQuery.Count > 0 Then
                stSQL &= " WHERE " & String.Join(" AND ", alQuery.ToArray)
            End If

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' The same SqlParameter objects whose names went into the WHERE text are attached
                ' here, so the placeholders and values line up. A SqlParameter already held by
                ' another command's collection cannot be added again, so each call needs parameter
                ' objects that were not passed to an earlier call.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill table.
                    dtTable = New clsRalbetoDtEmployee
                    ' A new table is filled on every call, so nothing from earlier calls carries
                    ' over.
                    sdAdapter.Fill(dtTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dtTable
    End Function


    ''' <summary>
    ''' Applies the equality filter of the parameter overload of GetDataTable, then adds ORDER BY
    ''' from OrderByTerm. The sort text comes first and the parameters come last as a ParamArray, so
    ''' a call reads GetDataTableSort(order, connection, transaction, p1, p2).
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDtEmployee
        Dim stSQL As String
        Dim alQuery As List(Of String)
        Dim dtTable As clsRalbetoDtEmployee

        Try
            ' Initialize array list.
            alQuery = New List(Of String)

            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Add filter parameters.
            For Each spParam As SqlParameter In aspParams
                ' The name check runs for each parameter before the command exists, so one bad
                ' name stops the whole query.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " &
                                                   "Parameter: " & spParam.ParameterName)
                End If
                ' Only names of real Employee columns make a valid statement. Any other name fails
                ' at Fill with a SqlException, which the handler then wraps.
                alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" &
                           " = " & spParam.ParameterName)
            Next
            If alQuery.Count > 0 Then
                stSQL &= " WHERE " & String.Join(" AND ", alQuery.ToArray)
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filters.
            ' strOrderBy goes in as raw SQL text, e.g. "[EmployeeLastName], [EmployeeFirstName]".
            ' An empty string leaves the rows unsorted.
            stSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' Every placeholder written into the WHERE text is supplied here from the same
                ' objects, so adding or removing a filter needs no other change.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill table.
                    dtTable = New clsRalbetoDtEmployee
                    ' Row order in the filled table follows the ORDER BY.
                    sdAdapter.Fill(dtTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dtTable
    End Function


    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDtEmployee
        Dim stSQL As String
        Dim alQuery As List(Of String)
        Dim dtTable As clsRalbetoDtEmployee

        Try
            ' Initialize array list.
            alQuery = New List(Of String)

            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Add filter parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value. A string with no wildcard
                ' characters (%, _, [ ]) still goes through LIKE and matches much like =. A Value
                ' of Nothing or DBNull.Value is not a String and falls to =, which under default
                ' ANSI_NULLS behaviour matches no rows.
                If TypeOf spParam.Value Is String Then
                    ' Use wildcards for text search.
                    alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & _
                               " LIKE " & spParam.ParameterName)
                Else
                    ' Exact match for any other data type.
                    alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & _
                               " = " & spParam.ParameterName)
                End If
            Next
            If alQuery.Count > 0 Then
                stSQL &= " WHERE " & String.Join(" AND ", alQuery.ToArray)
            End If

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' Values are sent as given, so the LIKE pattern is exactly the string the caller
                ' stored in Value.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill table.
                    dtTable = New clsRalbetoDtEmployee
                    ' When no row fits the pattern, the table simply comes back empty.
                    sdAdapter.Fill(dtTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dtTable
    End Function


    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with the ORDER BY of GetDataTableSort. The
    ''' WHERE clause is finished first, as the SQL clause order requires.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
                                                ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                                ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDtEmployee
        Dim stSQL As String
        Dim alQuery As List(Of String)
        Dim dtTable As clsRalbetoDtEmployee

        Try
            ' Initialize array list.
            alQuery = New List(Of String)

            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Add filter parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " &
                                                   "Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter chooses its own operator, so one call can mix LIKE on text
                ' columns with = on numeric or bit columns.
                If TypeOf spParam.Value Is String Then
                    ' Use wildcards for text search.
                    alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" &
                               " LIKE " & spParam.ParameterName)
                Else
                    ' Exact match for any other data type.
                    alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" &
                               " = " & spParam.ParameterName)
                End If
            Next
            If alQuery.Count > 0 Then
                stSQL &= " WHERE " & String.Join(" AND ", alQuery.ToArray)
            End If

            ' Appended even when no filter was added, so a call with no parameters reads every row
            ' in the requested order.
            stSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' Parameters are attached after the full statement text is built; only their
                ' names, not their values, appear in that text.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill table.
                    dtTable = New clsRalbetoDtEmployee
                    sdAdapter.Fill(dtTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dtTable
    End Function


    ''' <summary>
    ''' Looks up employees by EmployeeID. An Integer third argument selects this overload rather
    ''' than the ParamArray one, which expects SqlParameter values. An ID that matches nothing
    ''' returns an empty table rather than an error, so callers must check Rows.Count before reading
    ''' row 0.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal intEmployeeID As Integer) _
                            As clsRalbetoDtEmployee
        Dim stSQL As String
        Dim dtTable As clsRalbetoDtEmployee

        Try
            ' Get one row based on primary key.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]" & _
                    " WHERE [EmployeeID] = @EmployeeID"

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument. The name must be
                ' spelled exactly as the @EmployeeID placeholder in the WHERE text.
                scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill table.
                    dtTable = New clsRalbetoDtEmployee
                    ' The table holds the matching rows, or none when the ID is absent.
                    sdAdapter.Fill(dtTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dtTable
    End Function


    ''' <summary>
    ''' Performs the same ID lookup with ORDER BY appended after the WHERE. When only one row
    ''' matches, the order term cannot change the result, but its text must still be valid SQL for
    ''' the statement to run at all.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                            ByVal intEmployeeID As Integer) _
                            As clsRalbetoDtEmployee
        Dim stSQL As String
        Dim dtTable As clsRalbetoDtEmployee

        Try
            ' Get one row based on primary key.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]" &
                    " WHERE [EmployeeID] = @EmployeeID" &
                    " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' Bound the same way as in the unsorted ID overload, with the same @EmployeeID
                ' spelling.
                scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill table.
                    dtTable = New clsRalbetoDtEmployee
                    sdAdapter.Fill(dtTable)
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dtTable
    End Function


#End Region

#Region "Get Data Set Methods"

    ''' <summary>
    ''' Runs the same unfiltered query as the first GetDataTable, but the rows land in the
    ''' "Employee" table of a new clsRalbetoDsEmployee.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsEmployee
        Dim stSQL As String
        Dim dsDataSet As clsRalbetoDsEmployee

        Try
            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill data set.
                    dsDataSet = New clsRalbetoDsEmployee
                    ' The second argument names the destination table. With no table mapping, Fill
                    ' writes into the data set's table called "Employee", using it if the typed
                    ' data set defines it and creating it otherwise. A different table name in the
                    ' data set would therefore send the rows to a new untyped table.
                    sdAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dsDataSet
    End Function


    ''' <summary>
    ''' Data set counterpart of the unfiltered GetDataTableSort; the ORDER BY text again comes from
    ''' OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                            As clsRalbetoDsEmployee
        Dim stSQL As String
        Dim dsDataSet As clsRalbetoDsEmployee

        Try
            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill data set.
                    dsDataSet = New clsRalbetoDsEmployee
                    ' Rows enter the "Employee" table in the sorted order returned by the server.
                    sdAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dsDataSet
    End Function


    ''' <summary>
    ''' Data set counterpart of the parameter overload of GetDataTable. The same equality WHERE is
    ''' built from the parameter names, and the rows go into the "Employee" table of a new data set.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDsEmployee
        Dim stSQL As String
        Dim alQuery As List(Of String)
        Dim dsDataSet As clsRalbetoDsEmployee

        Try
            ' Initialize array list.
            alQuery = New List(Of String)

            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Add filter parameters.
            For Each spParam As SqlParameter In aspParams
                ' A name such as "EmployeeID" without the '@' is refused here, whereas
                ' "@EmployeeID" becomes the column [EmployeeID].
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParam.ParameterName)
                End If
                ' Conditions build up in argument order and are not merged, so passing the same
                ' column twice adds two conditions that must both hold.
                alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & _
                           " = " & spParam.ParameterName)
            Next
            ' Skipped for an empty ParamArray, which yields every row.
            If alQuery.Count > 0 Then
                stSQL &= " WHERE " & String.Join(" AND ", alQuery.ToArray)
            End If

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' The values for the placeholders written above come from these objects; each
                ' object can belong to only one command's collection.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill data set.
                    dsDataSet = New clsRalbetoDsEmployee
                    sdAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dsDataSet
    End Function


    ''' <summary>
    ''' Equality filter of GetDataSet with ORDER BY added from OrderByTerm, filled into the
    ''' "Employee" table of a new data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String,
                                          ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                          ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDsEmployee
        Dim stSQL As String
        Dim alQuery As List(Of String)
        Dim dsDataSet As clsRalbetoDsEmployee

        Try
            ' Initialize array list.
            alQuery = New List(Of String)

            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Add filter parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " &
                                                   "Parameter: " & spParam.ParameterName)
                End If
                ' Produces "[Column] = @Column" for every parameter, whatever the type of its
                ' value.
                alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" &
                           " = " & spParam.ParameterName)
            Next
            If alQuery.Count > 0 Then
                stSQL &= " WHERE " & String.Join(" AND ", alQuery.ToArray)
            End If

            ' Added last whether or not a WHERE clause was written, so the sort applies to the
            ' filtered rows.
            stSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill data set.
                    dsDataSet = New clsRalbetoDsEmployee
                    ' Rows reach the data set's "Employee" table in the requested order.
                    sdAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dsDataSet
    End Function


    ''' <summary>
    ''' Data set counterpart of GetDataTableLike, with the caller's wildcards inside string values
    ''' and exact matches for all other values.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDsEmployee
        Dim stSQL As String
        Dim alQuery As List(Of String)
        Dim dsDataSet As clsRalbetoDsEmployee

        Try
            ' Initialize array list.
            alQuery = New List(Of String)

            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Add filter parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParam.ParameterName)
                End If
                ' An Integer value such as 12 for @EmployeePositionID gives "[EmployeePositionID]
                ' = @EmployeePositionID". A String such as "%line%" for @EmployeeNote gives
                ' "[EmployeeNote] LIKE @EmployeeNote".
                If TypeOf spParam.Value Is String Then
                    ' Use wildcards for text search.
                    alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & _
                               " LIKE " & spParam.ParameterName)
                Else
                    ' Exact match for any other data type.
                    alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & _
                               " = " & spParam.ParameterName)
                End If
            Next
            ' All conditions must hold, so adding a parameter can only narrow the result.
            If alQuery.Count > 0 Then
                stSQL &= " WHERE " & String.Join(" AND ", alQuery.ToArray)
            End If

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill data set.
                    dsDataSet = New clsRalbetoDsEmployee
                    ' Rows fill the data set's "Employee" table, and none are added when the
                    ' pattern matches nothing.
                    sdAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dsDataSet
    End Function


    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataSetLike with an ORDER BY from OrderByTerm and
    ''' fills a new data set.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String,
                                              ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                              ByVal ParamArray aspParams() As SqlParameter) _
                            As clsRalbetoDsEmployee
        Dim stSQL As String
        Dim alQuery As List(Of String)
        Dim dsDataSet As clsRalbetoDsEmployee

        Try
            ' Initialize array list.
            alQuery = New List(Of String)

            ' Get all data.
            stSQL = "SELECT [EmployeeID], [EmployeeFirstName]," & _
                    " [EmployeeLastName], [EmployeePhone]," & _
                    " [EmployeePositionID], [EmployeeNote]," & _
                    " [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID]," & _
                    " [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Add filter parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " &
                                                   "Parameter: " & spParam.ParameterName)
                End If
                ' The operator depends only on whether Value is a String at run time. The column's
                ' declared type does not matter, so a numeric column given a string value is
                ' compared with LIKE.
                If TypeOf spParam.Value Is String Then
                    ' Use wildcards for text search.
                    alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" &
                               " LIKE " & spParam.ParameterName)
                Else
                    ' Exact match for any other data type.
                    alQuery.Add("[" & spParam.ParameterName.Trim("@"c) & "]" &
                               " = " & spParam.ParameterName)
                End If
            Next
            ' Left out when no parameters are given, so the sort then covers the whole table.
            If alQuery.Count > 0 Then
                stSQL &= " WHERE " & String.Join(" AND ", alQuery.ToArray)
            End If

            ' The sort text follows the complete filter text, so the statement keeps WHERE before
            ' ORDER BY.
            stSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command.
            Using scCommand As New SqlCommand(stSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' These are the same objects whose names built the WHERE text, so the placeholders
                ' and values match one to one.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Fill data set.
                    dsDataSet = New clsRalbetoDsEmployee
                    ' The data set returned to the caller is new on each call and holds only this
                    ' query's rows.
                    sdAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Do nothing.
            Throw
        Catch ex2 As Exception
            ' Report error.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: " & "Error retrieving data from table " & """Employee""" & ": " & ex2.Message, ex2)
        End Try

        ' Return table.
        Return dsDataSet
    End Function


#End Region

End Class
