' Reads and updates rows of the ReturnTemplates table through ADO.NET, returning the typed row,
' table and data set classes clsRalbetoDrReturnTemplates, clsRalbetoDtReturnTemplates and
' clsRalbetoDsReturnTemplates. The two Update overloads run inside a connection and transaction
' owned by the caller, while every read opens its own connection from
' Connection.RalbetoConnectionString, fills a fresh typed table or set through a SqlDataAdapter,
' and closes it again. Several reads build their WHERE clause from the names of caller-supplied
' SqlParameter objects, turning each "@Column" into "[Column] = @Column" or "[Column] LIKE
' @Column" and joining the tests with AND. Any failure other than a ThreadAbortException is
' rethrown as an ApplicationException naming the method and table, with the original kept as
' InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbReturnTemplates
#Region "Fields"
#End Region

    ''' <summary>
    ''' Writes the text column of an existing row back to the database, matching on its ID; the
    ''' connection must already be open and the transaction must belong to it, since SqlCommand
    ''' rejects a transaction from another connection, and this method neither opens, commits nor
    ''' closes anything, so the caller decides when the change becomes permanent.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrReturnTemplates)
        Try
            Dim strSQL As String = "UPDATE [ReturnTemplates] SET [ReturnTemplateText] = @ReturnTemplateText WHERE [ReturnTemplateID] = @ReturnTemplateID"
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds, half the 30-second SqlCommand default; a statement
                ' still running after 15 seconds fails with a timeout error that the catch below
                ' wraps.
                cmCommand.CommandTimeout = 15
                ' Both values are read from drRow by column name at call time, so whatever the row
                ' holds at that moment is what gets written.
                cmCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = drRow.Item(FieldNameReturnTemplateID)
                ' No size is given for the VarChar parameter, so ADO.NET sizes it from the length
                ' of the assigned value.
                cmCommand.Parameters.Add("@ReturnTemplateText", SqlDbType.VarChar).Value = drRow.Item(FieldNameReturnTemplateText)
                ' The rows-affected count is ignored: an ID that matches no row updates nothing
                ' and raises no error.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            ' Caught ahead of the general handler so a ThreadAbortException leaves unwrapped; the
            ' runtime raises that exception again at the end of any catch block in any case.
            Throw
        Catch ex As Exception
            ' Every other failure, such as a closed connection or a constraint violation, becomes
            ' an ApplicationException whose message carries the method, table and original
            ' message, with the original kept as InnerException for callers that need the
            ' SqlException details.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.Update: Error updating record in table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Sub

    ' update a record
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intReturnTemplateID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        ' Sets only the columns the caller names: each parameter "@Col" becomes "[Col] = @Col" in
        ' the SET list and the row is picked by intReturnTemplateID. For example, one parameter
        ' @ReturnTemplateText gives "UPDATE [ReturnTemplates] SET [ReturnTemplateText] =
        ' @ReturnTemplateText WHERE [ReturnTemplateID] = @ReturnTemplateID".
        Dim strSQL As String
        Dim alUpdate As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before any SQL is built, so one bad name aborts the whole
                ' update before the database is touched; the ApplicationException thrown here is
                ' itself caught below and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes only leading '@' characters to form the bracketed column name,
                ' while the full name stays as the placeholder, so the SET text and the parameter
                ' collection agree.
                alUpdate.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With an empty ParamArray the SET list is empty, giving "SET  WHERE ..."; the server
            ' rejects that text and the error comes back wrapped by the catch below.
            strSQL = "UPDATE [ReturnTemplates] SET " & String.Join(", ", alUpdate.ToArray) & " WHERE [ReturnTemplateID] = @ReturnTemplateID"
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                ' The key is added first and typed explicitly as Int; the caller's parameters
                ' follow with whatever types they already carry.
                cmCommand.Parameters.Add("@ReturnTemplateID", SqlDbType.Int).Value = intReturnTemplateID
                ' AddRange attaches the caller's own SqlParameter objects, and a SqlParameter
                ' already held by another command's collection makes this call throw.
                cmCommand.Parameters.AddRange(aspParams)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.Update: Error updating record in table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Sub

    ' Get a 'row' from table using no selection
    Friend Shared Function GetDataRow() As clsRalbetoDrReturnTemplates
        ' Stays Nothing when the query returns no rows, so callers must test the result for
        ' Nothing.
        Dim drFound As clsRalbetoDrReturnTemplates = Nothing
        Try
            Dim strSQL As String = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates]"
            ' A new connection is opened for each call, so this read is not part of any
            ' transaction the caller may be holding for Update.
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtDataTable As New clsRalbetoDtReturnTemplates
                            ' Because the connection is already open, Fill leaves it open
                            ' afterwards instead of opening and closing it itself.
                            daAdapter.Fill(dtDataTable)
                            ' Without ORDER BY the server decides which row arrives first, so when
                            ' the table has several rows any one of them may be returned.
                            If dtDataTable.Rows.Count > 0 Then
                                ' This cast throws unless the rows in the table are
                                ' clsRalbetoDrReturnTemplates. That error is then wrapped like any
                                ' other failure below.
                                drFound = CType(dtDataTable.Rows(0), clsRalbetoDrReturnTemplates)
                            End If
                        End Using
                    End Using
                End Using
                ' Close runs only on success; when an exception is thrown, the Using block's
                ' Dispose closes the connection instead.
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception escaped, so drFound is either the first row read or
        ' Nothing.
        Return drFound
    End Function

    ' Get a 'row' from table using 0 or more parameters
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrReturnTemplates
        ' Returns the first row matching every parameter as an equality test: @ReturnTemplateID
        ' with value 7 yields "... WHERE [ReturnTemplateID] = @ReturnTemplateID", and two
        ' parameters are joined with AND. With no parameters no WHERE is added and the first row
        ' of the whole table is returned.
        Dim drFound As clsRalbetoDrReturnTemplates = Nothing
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, unlike the TrimStart used by Update,
                ' so a name that also ends in '@' yields a different column name here.
                alCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alCriteria.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join, which gives the same text as the
                ' String.Join used in Update.
                strSQL &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    ' Parameters are added only after the SQL text is fixed, and each placeholder
                    ' written into the WHERE clause comes from one of these same parameters, so
                    ' every placeholder has a matching entry.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtDataTable As New clsRalbetoDtReturnTemplates
                            daAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                ' The returned row keeps its reference to the table object filled
                                ' here, even though the Using block disposes that table.
                                drFound = CType(dtDataTable.Rows(0), clsRalbetoDrReturnTemplates)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return drFound
    End Function

    ' Get a 'row' from table using 0 or more parameters; string parameter is matched using LIKE
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrReturnTemplates
        ' Works like GetDataRow with parameters, but a parameter whose Value is a String is tested
        ' with LIKE, so wildcards must already be in the value: @ReturnTemplateText = "Ship%"
        ' matches texts starting with "Ship", while "Ship" alone matches only that exact text
        ' under the column's collation.
        Dim drFound As clsRalbetoDrReturnTemplates = Nothing
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value, not the declared SqlDbType, so a
                ' parameter declared VarChar whose Value is DBNull.Value or a number falls to the
                ' equality branch.
                If TypeOf spParam.Value Is String Then
                    alCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtDataTable As New clsRalbetoDtReturnTemplates
                            daAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                drFound = CType(dtDataTable.Rows(0), clsRalbetoDrReturnTemplates)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return drFound
    End Function

    ' Get a 'row' from table for a specific ReturnTemplateID
    Friend Shared Function GetDataRow(ByVal intReturnTemplateID As Integer) As clsRalbetoDrReturnTemplates
        ' Returns the first row whose ID equals intReturnTemplateID, or Nothing when no row has
        ' that ID.
        Dim drFound As clsRalbetoDrReturnTemplates = Nothing
        Try
            Dim strSQL As String = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates] WHERE [ReturnTemplateID] = @ReturnTemplateID"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer argument, matching the
                    ' explicit Int typing used by the Update overloads.
                    cmCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtDataTable As New clsRalbetoDtReturnTemplates
                            daAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                drFound = CType(dtDataTable.Rows(0), clsRalbetoDrReturnTemplates)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return drFound
    End Function

    ' Get a 'table' from table using no selection
    Friend Shared Function GetDataTable() As clsRalbetoDtReturnTemplates
        ' Left unassigned because every path that skips the assignment ends in a throw, so the
        ' Return below is reached only after Fill has run.
        Dim dtDataTable As clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates]"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' Created inside the adapter's Using block but returned to the caller,
                        ' which owns the table from then on.
                        dtDataTable = New clsRalbetoDtReturnTemplates
                        daAdapter.Fill(dtDataTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        ' Returns an empty table, not Nothing, when ReturnTemplates has no rows.
        Return dtDataTable
    End Function

    ' Get a 'table' from table using no selection
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtReturnTemplates
        Dim dtDataTable As clsRalbetoDtReturnTemplates
        Try
            ' The sort text is appended to the SQL as returned by CheckOrderBy, because an ORDER
            ' BY column list cannot be passed as a parameter placeholder.
            Dim strSQL As String = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates] ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtDataTable = New clsRalbetoDtReturnTemplates
                        daAdapter.Fill(dtDataTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ' Get a 'table' from table using 0 or more parameters
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturnTemplates
        ' Returns all rows matching every parameter by equality; with no parameters it gives the
        ' same result as GetDataTable().
        Dim dtDataTable As clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtDataTable = New clsRalbetoDtReturnTemplates
                        daAdapter.Fill(dtDataTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ' Get a 'table' from table using 0 or more parameters
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturnTemplates
        ' Builds the WHERE clause as GetDataTable with parameters does and then appends the sort,
        ' giving "... WHERE [Col] = @Col ORDER BY ..."; with no parameters only the ORDER BY is
        ' added.
        Dim dtDataTable As clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause so that ORDER BY comes last, the only position SQL
            ' accepts for it in this statement.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtDataTable = New clsRalbetoDtReturnTemplates
                        daAdapter.Fill(dtDataTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ' Get a 'table' from table using 0 or more parameters; string parameter is matched using LIKE
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturnTemplates
        ' Returns every row matching the parameters, string values compared by LIKE and all others
        ' by equality; for example @ReturnTemplateID = 3 and @ReturnTemplateText = "%err%" give
        ' "WHERE [ReturnTemplateID] = @ReturnTemplateID AND [ReturnTemplateText] LIKE
        ' @ReturnTemplateText".
        Dim dtDataTable As clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtDataTable = New clsRalbetoDtReturnTemplates
                        daAdapter.Fill(dtDataTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ' Get a 'table' from table using 0 or more parameters; string parameter is matched using LIKE
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturnTemplates
        ' Combines the LIKE-based filter with a sort; an empty ParamArray leaves just "SELECT ...
        ' ORDER BY", the whole table in the requested order.
        Dim dtDataTable As clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            strSQL = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(alCriteria.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtDataTable = New clsRalbetoDtReturnTemplates
                        daAdapter.Fill(dtDataTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ' Get a 'table' from table for a specific ReturnTemplateID
    Friend Shared Function GetDataTable(ByVal intReturnTemplateID As Integer) As clsRalbetoDtReturnTemplates
        ' Returns a table rather than a single row for one ID, so an unknown ID gives an empty
        ' table instead of Nothing.
        Dim dtDataTable As clsRalbetoDtReturnTemplates
        Try
            Dim strSQL As String = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates] WHERE [ReturnTemplateID] = @ReturnTemplateID"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtDataTable = New clsRalbetoDtReturnTemplates
                        ' Fill appends rows without clearing first, but the table was just
                        ' created, so it holds only this query's rows.
                        daAdapter.Fill(dtDataTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ' Get a 'table' from table for a specific ReturnTemplateID
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intReturnTemplateID As Integer) As clsRalbetoDtReturnTemplates
        Dim dtDataTable As clsRalbetoDtReturnTemplates
        Try
            ' The key test comes before the ORDER BY text from CheckOrderBy, keeping the clauses
            ' in the order SQL requires.
            Dim strSQL As String = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates] WHERE [ReturnTemplateID] = @ReturnTemplateID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtDataTable = New clsRalbetoDtReturnTemplates
                        daAdapter.Fill(dtDataTable)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ''' <summary>
    ''' Fills a new clsRalbetoDsReturnTemplates with the whole ReturnTemplates table and returns it
    ''' to the caller, who owns it from then on.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsReturnTemplates
        Dim dsDataSet As clsRalbetoDsReturnTemplates
        Try
            Dim strSQL As String = "SELECT [ReturnTemplateID], [ReturnTemplateText] FROM [ReturnTemplates]"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsReturnTemplates
                        ' The second argument names the target table: Fill loads into the set's
                        ' table called "ReturnTemplates" when the set already has one, and
                        ' otherwise creates a table by that name.
                        daAdapter.Fill(dsDataSet, "ReturnTemplates")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException     ' Exception due to closing of form with Me.Close
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        ' As with the table reads, an empty source table still yields a data set, never Nothing.
        Return dsDataSet
    End Function

End Class
