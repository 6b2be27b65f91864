' Reads rows of the Suburb table into typed containers, in two groups: GetDataSet and GetRecord
' take only a connection and fill a typed data set, while GetDataRow and GetDataTable also take a
' transaction so their reads run inside it. Every method builds a SELECT of the four Suburb
' columns and narrows it in one of three ways: by one SuburbID, by a list of SqlParameters turned
' into column tests, or not at all. Some methods also append an ORDER BY after checking the sort
' text against SortListOrBlankPattern. Queries run through a SqlDataAdapter with a 15-second
' command timeout. Failures other than a thread abort come back as an ApplicationException naming
' a method and the table, with the original error kept as its inner exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsRalbetoDbSuburb

#Region "CRUD Procedures - GetDataSet"

    ''' <summary>
    ''' Fills a new typed data set's Suburb table with the rows whose SuburbID equals intSuburbID;
    ''' an ID with no match gives a data set with an empty Suburb table, not Nothing. The command
    ''' gets no transaction, so SqlCommand refuses to run it while the connection has a pending
    ''' local transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intSuburbID As Integer) As clsRalbetoDsSuburb
        Try

            ' Only the value of @SuburbID changes between calls; the SQL text stays fixed.
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID"

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection)
                ' The timeout is in seconds; a query still running after 15 seconds raises a
                ' SqlException, which the general handler below wraps.
                cmdQuery.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer, so the ID travels as an int
                ' parameter instead of being pasted into the SQL text.
                cmdQuery.Parameters.AddWithValue("@SuburbID", intSuburbID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    ' The function name acts as the return variable; if Fill fails, the caller
                    ' gets the wrapped exception and never this object.
                    GetDataSet= new clsRalbetoDsSuburb()
                    ' Fill opens the connection if it is closed and closes it again afterward,
                    ' leaving an already open connection open. The name "Suburb" maps the results
                    ' onto the data set's table of that name.
                    daAdapter.Fill(GetDataSet, "Suburb")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the general handler below does not wrap it
            ' in an ApplicationException.
            Throw
        Catch e As Exception
            ' The original exception is kept as InnerException, so the SQL error number and stack
            ' trace still reach the caller.
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID query as GetDataSet with an ORDER BY built from strOrderBy. The sort text
    ''' is checked before any SQL is built. Because the check sits inside the Try, its
    ''' ArgumentException reaches the caller wrapped in an ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSuburbID As Integer) As clsRalbetoDsSuburb
        Try

            ' strOrderBy is pasted into the SQL text rather than passed as a parameter, so it may
            ' only contain column names, each with an optional ASC or DESC. "[SuburbName] DESC,
            ' SuburbPostcode" passes, but "SuburbName;" fails on the semicolon.
            If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            ' The checked sort text goes through OrderByTerm and is appended after the WHERE
            ' clause, the position SQL requires for ORDER BY.
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddWithValue("@SuburbID", intSuburbID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetDataSetSort= new clsRalbetoDsSuburb()
                    daAdapter.Fill(GetDataSetSort, "Suburb")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region "CRUD Procedures - GetRecord"

    ''' <summary>
    ''' Returns the same result as GetDataSet for an ID: a typed data set whose Suburb table holds
    ''' the matching rows, empty when none match.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intSuburbID As Integer) As clsRalbetoDsSuburb
        Try

            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID"

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddWithValue("@SuburbID", intSuburbID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetRecord= new clsRalbetoDsSuburb()
                    daAdapter.Fill(GetRecord, "Suburb")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetRecord: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSuburb
        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
            
            For Each spParam As SqlParameter In aspParams
                ' This check sits inside the Try, so its ApplicationException reaches the caller
                ' wrapped in a second ApplicationException whose message adds the method and table
                ' name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so "@SuburbName" becomes the
                ' bracketed column SuburbName. The name is spliced into the SQL text; only the
                ' value travels as a parameter.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' Join puts AND between the tests, so a row must satisfy all of them to match.
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection)
                cmdQuery.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command. A SqlParameter
                ' can belong to only one parameter collection at a time, so each call needs
                ' objects not already held by another command.
                cmdQuery.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetRecord= new clsRalbetoDsSuburb()
                    daAdapter.Fill(GetRecord, "Suburb")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetRecord: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSuburb
        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
            
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the runtime type of Value: an Integer, a date or DBNull.Value is
                ' not a String and takes the equality branch.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetRecordLike= new clsRalbetoDsSuburb()
                    daAdapter.Fill(GetRecordLike, "Suburb")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetRecord: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region "CRUD Procedures - GetDataRow"

    ''' <summary>
    ''' Reads the whole table inside stTransaction and returns only the first row as a typed row, or
    ''' Nothing when the table is empty. With no ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrSuburb
        ' Set in advance so that an empty result falls through and returns Nothing.
        GetDataRow = Nothing
        Try

            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
            
            ' Passing the transaction enlists the command in it. SqlCommand requires this when the
            ' connection has a pending local transaction, and it lets the read see rows the
            ' transaction has written but not yet committed.
            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    ' The typed table serves as the fill target; the row handed back stays
                    ' attached to this table after the Using block ends.
                    Using dtSuburbs = new clsRalbetoDtSuburb()
                        daAdapter.Fill(dtSuburbs)
                        If dtSuburbs.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtSuburbs.Rows(0), clsRalbetoDrSuburb)
                        End If
                    End Using
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same equality filter as the parameter form of GetRecord inside stTransaction,
    ''' and returns the first matching row or Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrSuburb
        GetDataRow = Nothing
        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
            
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    Using dtSuburbs = new clsRalbetoDtSuburb()
                        daAdapter.Fill(dtSuburbs)
                        If dtSuburbs.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtSuburbs.Rows(0), clsRalbetoDrSuburb)
                        End If
                    End Using
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Runs GetRecordLike's filter inside stTransaction and keeps only the first match. A pattern
    ''' such as "S%" can match many rows, and with no ORDER BY the one returned is whichever the
    ''' server sends first.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrSuburb
        GetDataRowLike = Nothing
        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
            
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    Using dtSuburbs = new clsRalbetoDtSuburb()
                        daAdapter.Fill(dtSuburbs)
                        If dtSuburbs.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dtSuburbs.Rows(0), clsRalbetoDrSuburb)
                        End If
                    End Using
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one SuburbID inside stTransaction and returns its row, or Nothing when the ID is
    ''' absent, so callers test for Nothing rather than catch an error.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSuburbID As Integer) As clsRalbetoDrSuburb
        GetDataRow = Nothing
        Try

            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID"

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddWithValue("@SuburbID", intSuburbID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    Using dtSuburbs = new clsRalbetoDtSuburb()
                        daAdapter.Fill(dtSuburbs)
                        If dtSuburbs.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtSuburbs.Rows(0), clsRalbetoDrSuburb)
                        End If
                    End Using
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region "CRUD Procedures - GetDataTable"

    ''' <summary>
    ''' Returns every Suburb row, read inside stTransaction, as a new typed table; an empty Suburb
    ''' table gives a table with zero rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction as SqlTransaction) As clsRalbetoDtSuburb
        Try

        Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetDataTable= new clsRalbetoDtSuburb()
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table sorted by strOrderBy. The sort text is checked first, and a rejected
    ''' one reaches the caller as an ApplicationException wrapping the ArgumentException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction as SqlTransaction) As clsRalbetoDtSuburb
        Try

        ' A Nothing sort argument is checked as an empty string, so it is judged by the same
        ' pattern as any other text.
        If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If

        Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetDataTableSort= new clsRalbetoDtSuburb()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Applies the equality filter from the parameter form of GetRecord, but returns all matching
    ''' rows as a typed table read inside stTransaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSuburb
        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
            
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetDataTable= new clsRalbetoDtSuburb()
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter with a sort: the WHERE clause is built first and ORDER BY is
    ''' appended after it, the order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSuburb
        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
            
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The sort check runs after the parameter names are checked, so a bad parameter name
            ' is reported before a bad sort expression.
            If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetDataTableSort= new clsRalbetoDtSuburb()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row matching GetRecordLike's mixed LIKE and equality filter, read inside
    ''' stTransaction, as a typed table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSuburb
        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
            
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetDataTableLike= new clsRalbetoDtSuburb()
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Does the same as GetDataTableLike, then appends an ORDER BY after the WHERE clause once
    ''' strOrderBy passes the check. A rejected sort text stops the call before any query runs.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSuburb
        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
            
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetDataTableLikeSort= new clsRalbetoDtSuburb()
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows with the given SuburbID as a typed table rather than a single row, so an
    ''' absent ID gives zero rows instead of Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSuburbID As Integer) As clsRalbetoDtSuburb
        Try

            Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID"

            Using cmdQuery As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddWithValue("@SuburbID", intSuburbID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdQuery)
                    GetDataTable= new clsRalbetoDtSuburb()
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & e.Message, e)
        End Try
    End Function

#End Region


End Class
