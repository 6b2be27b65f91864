' Reads rows from the SQL Server table Batch into either a typed table (clsDtBatch) or a typed
' dataset (clsDsBatch, whose rows land in its table named "Batch"). Every method selects the same
' sixteen columns and differs only in how rows are narrowed and ordered: not at all, by one
' fldBatchID, or by SqlParameter objects whose names double as column names, matched with equals
' or, in the Like variants, with LIKE for string values. The Sort variants append ORDER BY with
' the text returned by OrderByTerm. Each call opens its own connection from
' modGlobals.Connection.PcsConnectionString, runs one SELECT and closes it, so no state is shared
' between calls. Any failure except a thread abort reaches the caller as an ApplicationException
' wrapping the original error.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Windows.Forms

Partial Friend Class clsDbBatch

    ''' <summary>
    ''' Returns every Batch row as a typed table, sorted by strOrderBy. That text is placed after
    ''' ORDER BY exactly as given, so it must be a complete sort list such as "[fldBatchDate] DESC".
    ''' An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtBatch
        ' The Try covers building the SQL as well as running it, so an exception raised inside
        ' OrderByTerm is wrapped the same way as a database error.
        Try
            ' Column names in ORDER BY cannot be supplied as SqlParameter values, so whatever
            ' OrderByTerm returns is concatenated into the statement text as-is.
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection lives only for this call; the Using block disposes it even when Open
            ' or Fill throws, so nothing stays open after an error.
            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    ' The timeout is in seconds; a query running longer than 30 seconds raises a
                    ' SqlException, which the general Catch below turns into an
                    ' ApplicationException.
                    SqlCommand.CommandTimeout = 30
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        ' Assigning to the function name sets the return value; the typed table is
                        ' created first so Fill loads rows into its predefined columns.
                        GetDataTableSort = New clsDtBatch
                        ' When no row matches, the caller gets an empty clsDtBatch rather than
                        ' Nothing.
                        DataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                ' Closing here only ends the connection a little earlier; the End Using below
                ' would close it anyway.
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort keeps its own type instead of being reported as
            ' a data error by the handler below.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, so SqlException details such as
            ' its error number remain reachable by the caller.
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the Batch rows where each supplied parameter's column equals its value, all
    ''' conditions joined with AND. Each parameter name, minus its leading @, must be a column of
    ''' Batch. With no parameters the whole table comes back.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDtBatch
        Try
            ' One condition per parameter, in the order the parameters were passed.
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            ' Example: @fldBatchActive = True and @fldSpecieCode = "AB" produce WHERE
            ' [fldBatchActive] = @fldBatchActive AND [fldSpecieCode] = @fldSpecieCode.
            For Each sp As SqlParameter In aspParams
                ' The same name serves as both the bracketed column and the placeholder, so
                ' without the @ the condition would compare the column with itself instead of with
                ' the supplied value.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Trim("@"c) strips @ from both ends, so "@fldBatchNo" becomes column
                ' [fldBatchNo]; only the name reaches the SQL text, never the value.
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With an empty ParamArray the list stays empty and no WHERE clause is added.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' AddRange attaches the caller's own SqlParameter objects; ADO.NET lets a
                    ' parameter belong to only one collection, so callers should pass fresh
                    ' objects each call rather than ones already added to another command.
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataTable = New clsDtBatch
                        ' Placeholders in the SQL and entries in the collection always match,
                        ' because both come from the same parameter names.
                        DataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Same rethrow as in the other methods, keeping aborts distinct from query failures.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable(ParamArray) with ordering; because the
    ''' ParamArray must come last, strOrderBy is the first argument.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtBatch
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' Built exactly as in GetDataTable(ParamArray), so the same @ rule and AND joining
            ' apply.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY must follow WHERE, so it is appended after the filter; with no parameters
            ' the statement is SELECT ... FROM [Batch] ORDER BY followed by the sort text.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' The parameters carry the filter values only; the sort text was already fixed
                    ' into strSql above.
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataTableSort = New clsDtBatch
                        DataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataTable(ParamArray), except that a parameter holding a String is matched with
    ''' LIKE, so the caller supplies any wildcards: "%ash%" finds values containing ash, while a
    ''' string without % or _ behaves almost like equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDtBatch
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The test is on the runtime type of Value: Nothing, DBNull, numbers, dates and
                ' Booleans all take the equals branch.
                If TypeOf sp.Value Is String Then
                    ' Example: @fldBatchNo = "B1%" and @fldBatchActive = True give [fldBatchNo]
                    ' LIKE @fldBatchNo AND [fldBatchActive] = @fldBatchActive.
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' Zero parameters again mean no WHERE and every row.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' The LIKE pattern travels as a parameter value, so its wildcards are
                    ' interpreted by SQL Server, not by this code.
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataTableLike = New clsDtBatch
                        DataAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE filtering of GetDataTableLike followed by ordering with OrderByTerm(strOrderBy).
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtBatch
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Appended after the WHERE clause, whose shape depends on which parameters hold
            ' strings.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataTableLikeSort = New clsDtBatch
                        DataAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up Batch rows by fldBatchID; the ID is the only filter and is sent as a parameter, and
    ''' an unknown ID yields an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(lngfldBatchID As Long) As clsDtBatch
        Try
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET type, so the Long is sent as
                    ' bigint.
                    SqlCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataTable = New clsDtBatch
                        DataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same ID lookup as GetDataTable(Long), with the result ordered by the OrderByTerm text placed
    ''' after the fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, lngfldBatchID As Long) As clsDtBatch
        Try
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID ORDER BY " & OrderByTerm(strOrderBy)

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' The placeholder name here must stay identical to @fldBatchID in the
                    ' statement text above.
                    SqlCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataTableSort = New clsDtBatch
                        DataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every Batch row into a new clsDsBatch instead of a standalone table, for callers that
    ''' need the dataset.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsBatch
        Try
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataSet = New clsDsBatch
                        ' DirectCast to DataSet selects the Fill(DataSet, String) overload; the
                        ' name "Batch" decides which table of the dataset receives the rows, and
                        ' Fill creates one by that name if the dataset lacks it.
                        DataAdapter.Fill(DirectCast(GetDataSet, Data.DataSet), "Batch")
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table into a clsDsBatch, ordered by the OrderByTerm text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsBatch
        Try
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] ORDER BY " & OrderByTerm(strOrderBy)

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataSetSort = New clsDsBatch
                        ' Rows are added in the order the query returns them, so the sort holds in
                        ' the dataset's Batch table.
                        DataAdapter.Fill(DirectCast(GetDataSetSort, Data.DataSet), "Batch")
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTable(ParamArray): equality conditions built from parameter
    ''' names, all rows when none are given.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsBatch
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' Multiple parameters narrow the result, since the conditions are joined with AND, not
            ' OR.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' As in the table variants, each SqlParameter object can be attached here only
                    ' if it is not already in another command's collection.
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataSet = New clsDsBatch
                        DataAdapter.Fill(DirectCast(GetDataSet, Data.DataSet), "Batch")
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableSort(String, ParamArray): equality filter, then ordering.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsBatch
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Appended only after the optional WHERE, keeping the clause order SQL Server
            ' requires.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataSetSort = New clsDsBatch
                        DataAdapter.Fill(DirectCast(GetDataSetSort, Data.DataSet), "Batch")
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLike: String values use LIKE, all other values use
    ''' equals.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsBatch
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' A numeric ID passed as a String would take the LIKE branch, because the choice
                ' follows the value's type, not the column's.
                If TypeOf sp.Value Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataSetLike = New clsDsBatch
                        DataAdapter.Fill(DirectCast(GetDataSetLike, Data.DataSet), "Batch")
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLikeSort: LIKE or equals per parameter, then ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsBatch
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The ORDER BY text comes last, after any conditions built in the loop above.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataSetLikeSort = New clsDsBatch
                        DataAdapter.Fill(DirectCast(GetDataSetLikeSort, Data.DataSet), "Batch")
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTable(Long): rows with the given fldBatchID in the dataset's
    ''' Batch table, empty when none match.
    ''' </summary>
    Friend Shared Function GetDataSet(lngfldBatchID As Long) As clsDsBatch
        Try
            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"

            Using SqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSql, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' Sent as a bigint parameter, so the ID never becomes part of the SQL text.
                    SqlCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                    Using DataAdapter As New SqlDataAdapter(SqlCommand)
                        GetDataSet = New clsDsBatch
                        DataAdapter.Fill(DirectCast(GetDataSet, Data.DataSet), "Batch")
                    End Using
                End Using
                SqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message prefix names GetDataSet, and the original exception stays attached as
            ' InnerException.
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Function

End Class
