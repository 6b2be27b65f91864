' Reads rows of the CallTransaction table through a SqlConnection and SqlTransaction that the
' caller supplies, and returns them as a single typed row, a typed table or a typed dataset. Every
' query method builds the same seven-column SELECT, may narrow it with a WHERE clause and may sort
' it with an ORDER BY. It then runs the SQL through a SqlDataAdapter with a 15-second timeout. Any
' failure other than a thread abort is wrapped in an ApplicationException that keeps the original
' as its inner exception. Filters come either from a fixed CallTransactionID or from SqlParameter
' objects whose names double as column names, and the Like variants compare string values with
' LIKE instead of =. Parameter names and sort text are pasted into the SQL as text, so they pass
' through the two private validators at the end before any command is created.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCallTransaction

#Region " Methods "

#Region " Select Row "

    ''' <summary>
    ''' Looks up one row by CallTransactionID and returns it as a typed row. It returns Nothing when
    ''' no row matches. The command is enlisted in stTransaction, so the read runs inside whatever
    ''' work the caller has already done in that transaction and can see its uncommitted changes.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCallTransactionID As Integer) As clsRalbetoDrCallTransaction

        ' Starts as Nothing so that an empty result falls through to the final Return without any
        ' extra branch.
        Dim drReturn As clsRalbetoDrCallTransaction = Nothing

        Try
            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction] " _
                  & "WHERE [CallTransactionID] = @CallTransactionID"

            ' Passing the transaction here is required when the connection has a pending
            ' transaction. SqlCommand refuses to execute on such a connection unless its
            ' Transaction matches, and that refusal would surface as the wrapped
            ' ApplicationException below.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' CommandTimeout is in seconds, so a query that takes longer than 15 seconds fails
                ' with a SqlException, which the Catch below wraps.
                cmdToExecute.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument. The ID is sent as a
                ' typed int parameter and never becomes part of the SQL text.
                cmdToExecute.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Using dtData As clsRalbetoDtCallTransaction = New clsRalbetoDtCallTransaction
                        ' Fill adds one row to the typed table for each result row and matches
                        ' result columns to the table's columns by name. A transaction needs an
                        ' open connection, so the caller must open scConnection before calling and
                        ' keeps ownership of it.
                        daAdapter.Fill(dtData)
                        ' If more than one row were returned, only the first is used. The query
                        ' has no ORDER BY, so "first" is whatever order the server returns.
                        If dtData.Rows.Count > 0 Then
                            ' The cast relies on the typed table creating clsRalbetoDrCallTransaction
                            ' rows when Fill adds them.
                            drReturn = DirectCast(dtData.Rows(0), clsRalbetoDrCallTransaction)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrows a thread abort unchanged, so it is not buried inside an
            ' ApplicationException. The runtime would re-raise it at the end of the Catch block
            ' anyway.
            Throw
        Catch ex As Exception
            ' Return the unexcepted exceptions to the caller
            ' but wrap the original exception into our own new exception
            ' So we get the info of what exception occured in this layer
            ' _and_ we get the origin of the exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataRow: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

        ' Holds either the matched row or Nothing. Callers must test for Nothing before reading
        ' fields.
        Return drReturn

    End Function

#End Region

#Region " Select All - no parameters "

    ''' <summary>
    ''' Returns every row of the table, with no filter and no sort order. A call with only a
    ''' connection and a transaction resolves to this overload and not to the ParamArray one,
    ''' because Visual Basic prefers the form that needs no expanded parameter array.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtCallTransaction

        Try
            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The table is created outside a Using block because it is handed back to the
                    ' caller, who then owns it.
                    Dim dtReturn As clsRalbetoDtCallTransaction = New clsRalbetoDtCallTransaction
                    daAdapter.Fill(dtReturn)
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command before control reaches the caller.
                    Return dtReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Sorted - no parameters "

    ''' <summary>
    ''' Returns all rows sorted by the caller's ORDER BY text, for example "CallDate DESC,
    ''' CallOrder". That text is checked by IsValidOrderBy and then appended as raw SQL.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtCallTransaction

        Try
            ' This check runs before any SQL is sent. The ApplicationException thrown here is
            ' caught by the Catch below and wrapped a second time, so the caller sees the "Invalid
            ' sort expression" text inside the outer message and as the inner exception.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' strOrderBy is concatenated directly into the statement, because ORDER BY column
            ' names cannot be passed as SqlParameter values. The regex check above is what limits
            ' it to column names and ASC or DESC.
            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction] " _
                  & "ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtReturn As clsRalbetoDtCallTransaction = New clsRalbetoDtCallTransaction
                    daAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Where - With parameters "

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCallTransaction

        Try
            Dim strWhere As String
            Dim liWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            ' Each parameter name is checked before it is pasted into the SQL, so a bad name stops
            ' the call before the command is built.
            For Each spParam In aspParams
                ' The leading '@' is checked separately from the pattern below so that the error
                ' message can name this more common mistake.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Accepts only '@' followed by letters, digits or underscores, because the rest of
                ' the name becomes a bracketed column name in the SQL text.
                If Not IsValidParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, but the validator already allows '@' only at
                ' the start, so "@EmployeeID" becomes "[EmployeeID] = @EmployeeID". The name must
                ' match a real column, or the server rejects the query as having an invalid
                ' column.
                liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If the ParamArray is empty, no WHERE clause is added and the method returns the
            ' whole table, just like the parameterless overload.
            If liWhereFields.Count > 0 Then
                strWhere = " WHERE " & Join(liWhereFields.ToArray, " AND ")
                strSQL &= strWhere
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                ' AddRange binds the caller's SqlParameter objects to this command, so the
                ' placeholders in the WHERE clause get their values and types from those objects.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtReturn As clsRalbetoDtCallTransaction = New clsRalbetoDtCallTransaction
                    daAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Where, Sorted - With parameters "

    ''' <summary>
    ''' Combines the equality WHERE of the parameter overload with a validated ORDER BY. The WHERE
    ''' clause must be appended first, because SQL requires ORDER BY to come after WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCallTransaction

        Try
            Dim strWhere As String
            Dim liWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsValidParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liWhereFields.Count > 0 Then
                strWhere = " WHERE " & Join(liWhereFields.ToArray, " AND ")
                strSQL &= strWhere
            End If

            ' This check runs after the WHERE clause has been built, but still before the command
            ' exists, so an invalid sort never reaches the server.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' With @EmployeeID and "CallDate DESC", the finished SQL ends in "WHERE [EmployeeID] =
            ' @EmployeeID ORDER BY CallDate DESC".
            strSQL &= " ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtReturn As clsRalbetoDtCallTransaction = New clsRalbetoDtCallTransaction
                    daAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Where - Matching fields with Like "

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCallTransaction

        Try
            Dim strWhere As String
            Dim liWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsValidParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made from the runtime type of Value. A String gets LIKE, while an
                ' Integer, Boolean, Date, DBNull or Nothing value is not a String and gets =.
                If TypeOf spParam.Value Is String Then
                    liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liWhereFields.Count > 0 Then
                strWhere = " WHERE " & Join(liWhereFields.ToArray, " AND ")
                strSQL &= strWhere
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtReturn As clsRalbetoDtCallTransaction = New clsRalbetoDtCallTransaction
                    daAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Where, Sorted - Matching fields with Like "

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCallTransaction

        Try
            Dim strWhere As String
            Dim liWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsValidParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                ' The test uses spParam.Value and not the parameter's SqlDbType. A parameter typed
                ' as a string but holding DBNull therefore still gets = and not LIKE.
                If TypeOf spParam.Value Is String Then
                    liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liWhereFields.Count > 0 Then
                strWhere = " WHERE " & Join(liWhereFields.ToArray, " AND ")
                strSQL &= strWhere
            End If

            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtReturn As clsRalbetoDtCallTransaction = New clsRalbetoDtCallTransaction
                    daAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select for Foreign Key(s) "

    ''' <summary>
    ''' Runs the same keyed query as GetDataRow but returns the matches as a typed table, which is
    ''' empty when nothing matches. An Integer argument selects this overload over the ParamArray
    ''' one, because an Integer is not a SqlParameter.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCallTransactionID As Integer) As clsRalbetoDtCallTransaction

        Try
            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction] " _
                  & "WHERE [CallTransactionID] = @CallTransactionID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtReturn As clsRalbetoDtCallTransaction = New clsRalbetoDtCallTransaction
                    daAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select for Foreign Key(s), Sorted "

    ''' <summary>
    ''' The keyed query with a validated ORDER BY. Here the sort text is checked before the SQL
    ''' string is built, unlike the ParamArray overloads, which check it after building the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCallTransactionID As Integer) As clsRalbetoDtCallTransaction

        Try
            ' An empty or all-whitespace sort string fails this check, because the pattern needs
            ' at least one word character.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction] " _
                  & "WHERE [CallTransactionID] = @CallTransactionID" _
                  & " ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtReturn As clsRalbetoDtCallTransaction = New clsRalbetoDtCallTransaction
                    daAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select as DataSet "

#Region " Select All - no parameters "

    ''' <summary>
    ''' Returns all rows inside a new typed dataset instead of a bare table, for callers that bind
    ''' to or merge DataSets.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsCallTransaction

        Try
            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsReturn As clsRalbetoDsCallTransaction = New clsRalbetoDsCallTransaction
                    ' The source table name "CallTransaction" tells Fill which DataTable in the
                    ' dataset receives the rows. With no table mappings, it fills the dataset's
                    ' existing table of that name, or adds a new table with that name if none
                    ' exists.
                    daAdapter.Fill(dsReturn, "CallTransaction")
                    Return dsReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Sorted - no parameters "

    ''' <summary>
    ''' The DataSet counterpart of GetDataTableSort. The sort text is validated first and then
    ''' appended as raw SQL after FROM.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsCallTransaction

        Try
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction] " _
                  & "ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsReturn As clsRalbetoDsCallTransaction = New clsRalbetoDsCallTransaction
                    daAdapter.Fill(dsReturn, "CallTransaction")
                    Return dsReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Where - With parameters "

    ''' <summary>
    ''' The DataSet counterpart of the equality-filtered GetDataTable. The WHERE clause is built
    ''' from parameter names in the same way, and an empty ParamArray returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try
            Dim strWhere As String
            Dim liWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsValidParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liWhereFields.Count > 0 Then
                strWhere = " WHERE " & Join(liWhereFields.ToArray, " AND ")
                strSQL &= strWhere
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsReturn As clsRalbetoDsCallTransaction = New clsRalbetoDsCallTransaction
                    daAdapter.Fill(dsReturn, "CallTransaction")
                    Return dsReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Where, Sorted - With parameters "

    ''' <summary>
    ''' Equality filter plus a validated ORDER BY, returned in a typed dataset under the table name
    ''' "CallTransaction".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try
            Dim strWhere As String
            Dim liWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsValidParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liWhereFields.Count > 0 Then
                strWhere = " WHERE " & Join(liWhereFields.ToArray, " AND ")
                strSQL &= strWhere
            End If

            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsReturn As clsRalbetoDsCallTransaction = New clsRalbetoDsCallTransaction
                    daAdapter.Fill(dsReturn, "CallTransaction")
                    Return dsReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Where - With parameters and Like comparison for strings "

    ''' <summary>
    ''' The DataSet counterpart of GetDataTableLike. String values use LIKE with wildcards supplied
    ''' by the caller, and all other values use =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try
            Dim strWhere As String
            Dim liWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsValidParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                ' The same runtime type test as in the table variants, so the same parameters give
                ' the same WHERE clause whichever return type is used.
                If TypeOf spParam.Value Is String Then
                    liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liWhereFields.Count > 0 Then
                strWhere = " WHERE " & Join(liWhereFields.ToArray, " AND ")
                strSQL &= strWhere
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsReturn As clsRalbetoDsCallTransaction = New clsRalbetoDsCallTransaction
                    daAdapter.Fill(dsReturn, "CallTransaction")
                    Return dsReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Select All, Where, Sorted - With parameters and Like comparison for strings "

    ''' <summary>
    ''' LIKE filter plus a validated ORDER BY, returned in a typed dataset. The WHERE clause comes
    ''' before the ORDER BY, as in the other sorted variants.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try
            Dim strWhere As String
            Dim liWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            Dim strSQL As String = "SELECT " _
                  & "[CallTransactionID], " _
                  & "[CallDate], " _
                  & "[CallCompleted], " _
                  & "[CallNote], " _
                  & "[CallOrder], " _
                  & "[EmployeeID], " _
                  & "[CompanyContactID] " _
                  & "FROM [CallTransaction]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsValidParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWhereFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liWhereFields.Count > 0 Then
                strWhere = " WHERE " & Join(liWhereFields.ToArray, " AND ")
                strSQL &= strWhere
            End If

            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsReturn As clsRalbetoDsCallTransaction = New clsRalbetoDsCallTransaction
                    daAdapter.Fill(dsReturn, "CallTransaction")
                    Return dsReturn
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

#Region " Validation "

    ' Accepts a comma-separated list of (optionally bracketed) column names, each optionally followed by ASC or DESC
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
        ' A missing sort string fails validation, and the caller then throws "Invalid sort
        ' expression" instead of building "ORDER BY " with nothing after it.
        If strOrderBy Is Nothing Then Return False
        ' Matches one sort item: a name that may be bracketed, optionally followed by a dot and a
        ' second name, then optional whitespace and ASC or DESC. For example, "CallDate",
        ' "[CallOrder] DESC" and "ct.CallDate ASC" each match.
        Dim strColumn As String = "(\[\w+\]|\w+)(\.(\[\w+\]|\w+))?(\s+(ASC|DESC))?"
        ' The anchors force the whole string to be sort items separated by commas, with optional
        ' spaces. "CallDate DESC, EmployeeID" passes, but "CallDate; x" fails on the ';' and
        ' "CallDate DESC DESC" fails on the repeated keyword. IgnoreCase lets "asc" and "Desc"
        ' through.
        Return Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase)
    End Function

    ' Parameter names double as column names, so they may hold only word characters after the leading '@'
    Private Shared Function IsValidParameterName(ByVal strParameterName As String) As Boolean
        ' A Nothing name fails here instead of throwing inside Regex.IsMatch.
        If strParameterName Is Nothing Then Return False
        ' "@EmployeeID" passes, while "@Employee ID", "@a]b" and "@" fail. This means nothing but
        ' letters, digits and underscores can reach the bracketed column name.
        Return Regex.IsMatch(strParameterName, "^@\w+$")
    End Function

#End Region

#End Region

End Class
