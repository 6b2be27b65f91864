Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosTillCounts

    ' Check a sort order before it is placed in an ORDER BY clause
    '   Allows column names, brackets, commas, periods and spaces only
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Nothing or an empty string leaves the rows unsorted. Any other value may hold only
        ' column names, each with an optional ASC or DESC. "[DenominationID] DESC, Count" passes;
        ' a quote, semicolon, hyphen or parenthesis makes the match fail.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            ' Every caller calls this inside its own Try, so this ArgumentException reaches the
            ' caller as the inner exception of an ApplicationException.
            Throw New ArgumentException("Invalid sort order: " & strOrderBy)
        End If
        ' The string is returned as given, neither quoted nor rewritten, so any column names in it
        ' must already be spelled as in the table.
        Return OrderByTerm(strOrderBy)
    End Function

    ' Get datatable; sort
    ' Output:
    '   Return value: datatable containing rows in table
    ' Input:
    '   Sort order
    '   Database connections
    '   Zero or more parameters; assumed to be one SqlParameter object per field in database table.
    '       Parameter.ParameterName = "@"+field name (case sensitive)
    '       Parameter.Value = value to search for.
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtPosTillCounts

        ' Builds one "[field] = @field" test per parameter, joins them with AND, then appends the
        ' checked sort order. With no parameters, every row is returned, sorted.
        Try
            Dim strSQL As String
            Dim aliasParams As New List(Of String)

            ' Every query in this class selects this same column list. The typed table and data
            ' set that the adapter fills expect these columns.
            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Hard-coded query parameters
            '   If no query parameters, build query with provided parameters
            For Each aspParam As SqlParameter In aspParams
                ' Check for leading @ by callers; problems with some data provider methods of parameter discovery
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' Raised inside the Try, so the caller receives it wrapped in the
                    ' ApplicationException below, with this message as the inner message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column name is the parameter name with every leading and trailing "@"
                ' removed, so "@Count" gives "[Count] = @Count". The name must be an actual column
                ' of PosTillCounts, or the server rejects the statement.
                aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next

            ' Assemble SQL statement
            '   Add query parameters, if needed
            If aliasParams.Count > 0 Then
                ' Parameters "@DenominationID" and "@Count" give "WHERE [DenominationID] =
                ' @DenominationID AND [Count] = @Count". A row must meet every condition to be
                ' returned.
                strSQL = strSQL & " WHERE " & Join(aliasParams.ToArray(), " AND ")
            End If
            '   Add sort order
            strSQL = strSQL & " ORDER BY " & SafeOrderBy(strOrderBy)


            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, the same as the SqlClient default, set explicitly on every query
                ' in this class.
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' The caller's SqlParameter objects now belong to this command's parameter
                ' collection. A SqlParameter can belong to only one collection, so each call needs
                ' newly created parameter objects.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataTableSort = New clsDtPosTillCounts
                    ' When no rows match, the table is empty, not Nothing.
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not reported as a data retrieval error.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped here, including a rejected sort order, a missing "@"
            ' and a server error. The original exception stays available as InnerException.
            Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get datatable 
    ' Single value matches use "LIKE" search instead of "=" search.
    ' Output:
    '   Return value: datatable containing rows in table
    ' Input:
    '   Database connections
    '   Zero or more parameters; assumed to be one SqlParameter object per field in database table.
    '       Parameter.ParameterName = "@"+field name (case sensitive)
    '       Parameter.Value = value to search for. If parameter value is a string, string wildcard matching ("like")
    '           is used instead of exact value matching ("=").
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtPosTillCounts

        ' Same as the filtered query above, except that string values are compared with LIKE and
        ' no ORDER BY is added, so row order is left to the server.
        Try
            Dim strSQL As String
            Dim aliasParams As New List(Of String)

            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Hard-coded query parameters
            '   If no query parameters, build query with provided parameters
            For Each aspParam As SqlParameter In aspParams
                ' Check for leading @ by callers; problems with some data provider methods of parameter discovery
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Only a value of type String selects LIKE; numbers, dates, Nothing and
                ' DBNull.Value use "=". The value is not escaped, so "%" and "_" in it act as
                ' wildcards: "1%" matches any value beginning with 1.
                If TypeOf (aspParam.Value) Is String Then
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Assemble SQL statement
            '   Add query parameters, if needed
            If aliasParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliasParams.ToArray(), " AND ")
            End If


            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataTableLike = New clsDtPosTillCounts
                    sdaAdapter.Fill(GetDataTableLike)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get datatable 
    ' Single value matches use "LIKE" search instead of "=" search.
    ' Output:
    '   Return value: datatable containing rows in table
    ' Input:
    '   Sort order
    '   Database connections
    '   Zero or more parameters; assumed to be one SqlParameter object per field in database table.
    '       Parameter.ParameterName = "@"+field name (case sensitive)
    '       Parameter.Value = value to search for. If parameter value is a string, string wildcard matching ("like")
    '           is used instead of exact value matching ("=").
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtPosTillCounts

        ' Combines the LIKE matching of GetDataTableLike with the checked sort order of
        ' GetDataTableSort.
        Try
            Dim strSQL As String
            Dim aliasParams As New List(Of String)

            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Hard-coded query parameters
            '   If no query parameters, build query with provided parameters
            For Each aspParam As SqlParameter In aspParams
                ' Check for leading @ by callers; problems with some data provider methods of parameter discovery
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Assemble SQL statement
            '   Add query parameters, if needed
            If aliasParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliasParams.ToArray(), " AND ")
            End If
            '   Add sort order
            strSQL = strSQL & " ORDER BY " & SafeOrderBy(strOrderBy)


            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataTableLikeSort = New clsDtPosTillCounts
                    sdaAdapter.Fill(GetDataTableLikeSort)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get datatable from primary key
    ' Output:
    '   Return value: datatable containing a record for the selected primary key
    ' Input:
    '   Database connections
    '   Primary key
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intTillCountID As Integer _
        ) As clsDtPosTillCounts

        ' Looks up one key. A key that does not exist gives an empty table, not an error.
        Try
            Dim strSQL As String

            ' Assemble SQL statement
            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts] " & _
                "WHERE [TillCountID] = @TillCountID"

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataTable = New clsDtPosTillCounts
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get datatable from primary key
    ' Output:
    '   Return value: datatable containing a record for the selected primary key, sorted according to sort order
    ' Input:
    '   Sort order
    '   Database connections
    '   Primary key
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intTillCountID As Integer _
        ) As clsDtPosTillCounts

        ' The filter is on the primary key, so the sort order acts on at most one row. It must
        ' still pass SafeOrderBy, or the call fails.
        Try
            Dim strSQL As String

            ' Assemble SQL statement, adding an ORDER BY clause
            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts] " & _
                "WHERE [TillCountID] = @TillCountID ORDER BY " & SafeOrderBy(strOrderBy)

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataTableSort = New clsDtPosTillCounts
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get dataset from all table rows
    ' Output:
    '   Return value: dataset containing a records for all table rows
    ' Input:
    '   Database connections
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As clsDsPosTillCounts

        ' There is no WHERE clause, so the entire table is loaded into memory.
        Try
            Dim strSQL As String

            ' Assemble SQL statement
            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataSet = New clsDsPosTillCounts
                    ' Passing "PosTillCounts" makes the adapter load rows into the data set's
                    ' table of that name. A different name would add a separate table and leave
                    ' that one empty.
                    sdaAdapter.Fill(GetDataSet, "PosTillCounts")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get dataset from all table rows, with sort applied
    ' Output:
    '   Return value: dataset containing a records for all table rows sorted according to sort order
    ' Input:
    '   Sort order
    '   Database connections
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As clsDsPosTillCounts

        ' Loads the whole table, ordered by the server according to the checked sort order.
        Try
            Dim strSQL As String

            ' Assemble SQL statement, adding an ORDER BY clause
            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts] ORDER BY " & SafeOrderBy(strOrderBy)

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataSetSort = New clsDsPosTillCounts
                    sdaAdapter.Fill(GetDataSetSort, "PosTillCounts")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get dataset; query table
    ' Output:
    '   Return value: dataset containing the matching records; one row for each table row matching the query parameters
    ' Input:
    '   Database connections
    '   Zero or more parameters; assumed to be one SqlParameter object per field in database table.
    '       Parameter.ParameterName = "@"+field name (case sensitive)
    '       Parameter.Value = value to search for.
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPosTillCounts

        ' Same exact-match filtering as GetDataTableSort, without a sort, with the result returned
        ' in a data set.
        Try
            Dim strSQL As String
            Dim aliasParams As New List(Of String)

            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Hard-coded query parameters
            '   If no query parameters, build query with provided parameters
            For Each aspParam As SqlParameter In aspParams
                ' Check for leading @ by callers; problems with some data provider methods of parameter discovery
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next

            ' Assemble SQL statement
            '   Add query parameters, if needed
            If aliasParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliasParams.ToArray(), " AND ")
            End If

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataSet = New clsDsPosTillCounts
                    sdaAdapter.Fill(GetDataSet, "PosTillCounts")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get dataset; query table, with sort applied
    ' Output:
    '   Return value: dataset containing the matching records; one row for each table row matching the query parameters, sorted by sort order
    ' Input:
    '   Sort order
    '   Database connections
    '   Zero or more parameters; assumed to be one SqlParameter object per field in database table.
    '       Parameter.ParameterName = "@"+field name (case sensitive)
    '       Parameter.Value = value to search for.
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPosTillCounts

        ' Exact-match filtering plus a checked sort order, with the result returned in a data set.
        Try
            Dim strSQL As String
            Dim aliasParams As New List(Of String)

            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Hard-coded query parameters
            '   If no query parameters, build query with provided parameters
            For Each aspParam As SqlParameter In aspParams
                ' Check for leading @ by callers; problems with some data provider methods of parameter discovery
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next

            ' Assemble SQL statement
            '   Add query parameters, if needed
            If aliasParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliasParams.ToArray(), " AND ")
            End If
            '   Add sort order
            strSQL = strSQL & " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataSetSort = New clsDsPosTillCounts
                    sdaAdapter.Fill(GetDataSetSort, "PosTillCounts")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get dataset; query table
    ' Single value matches use "LIKE" search instead of "=" search.
    ' Output:
    '   Return value: dataset containing the matching records; one row for each table row matching the query parameters
    ' Input:
    '   Database connections
    '   Zero or more parameters; assumed to be one SqlParameter object per field in database table.
    '       Parameter.ParameterName = "@"+field name (case sensitive)
    '       Parameter.Value = value to search for.
    '           If parameter value is a string, string wildcard matching ("like")
    '           is used instead of exact value matching ("=").
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPosTillCounts

        ' String values match with LIKE, as in GetDataTableLike, and the result is returned in a
        ' data set.
        Try
            Dim strSQL As String
            Dim aliasParams As New List(Of String)

            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Hard-coded query parameters
            '   If no query parameters, build query with provided parameters
            For Each aspParam As SqlParameter In aspParams
                ' Check for leading @ by callers; problems with some data provider methods of parameter discovery
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Assemble SQL statement
            '   Add query parameters, if needed
            If aliasParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliasParams.ToArray(), " AND ")
            End If

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataSetLike = New clsDsPosTillCounts
                    sdaAdapter.Fill(GetDataSetLike, "PosTillCounts")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get dataset; query table, with sort applied
    ' Single value matches use "LIKE" search instead of "=" search.
    ' Output:
    '   Return value: dataset containing the matching records; one row for each table row matching the query parameters, sorted by sort order
    ' Input:
    '   Sort order
    '   Database connections
    '   Zero or more parameters; assumed to be one SqlParameter object per field in database table.
    '       Parameter.ParameterName = "@"+field name (case sensitive)
    '       Parameter.Value = value to search for.
    '           If parameter value is a string, string wildcard matching ("like")
    '           is used instead of exact value matching ("=").
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPosTillCounts

        ' LIKE matching for string values plus a checked sort order, with the result returned in a
        ' data set.
        Try
            Dim strSQL As String
            Dim aliasParams As New List(Of String)

            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Hard-coded query parameters
            '   If no query parameters, build query with provided parameters
            For Each aspParam As SqlParameter In aspParams
                ' Check for leading @ by callers; problems with some data provider methods of parameter discovery
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Assemble SQL statement
            '   Add query parameters, if needed
            If aliasParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliasParams.ToArray(), " AND ")
            End If
            '   Add sort order
            strSQL = strSQL & " ORDER BY " & SafeOrderBy(strOrderBy)


            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataSetLikeSort = New clsDsPosTillCounts
                    sdaAdapter.Fill(GetDataSetLikeSort, "PosTillCounts")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get dataset from primary key
    ' Output:
    '   Return value: dataset containing a single record for the selected primary key
    ' Input:
    '   Database connections
    '   Primary key
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intTillCountID As Integer _
        ) As clsDsPosTillCounts

        ' Key lookup returning a data set. An unknown key leaves its PosTillCounts table empty.
        Try
            Dim strSQL As String

            ' Assemble SQL statement
            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts] " & _
                "WHERE [TillCountID] = @TillCountID"

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetDataSet = New clsDsPosTillCounts
                    sdaAdapter.Fill(GetDataSet, "PosTillCounts")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get single record, return dataset
    ' Output:
    '   Return value: dataset containing a single record matching primary key value
    ' Input:
    '   Database connections
    '   Primary key
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intTillCountID As Integer _
        ) As clsDsPosTillCounts

        ' Same statement and result as the key overload of GetDataSet.
        Try
            Dim strSQL As String

            ' Assemble SQL statement
            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts] " & _
                "WHERE [TillCountID] = @TillCountID"

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetRecord = New clsDsPosTillCounts
                    sdaAdapter.Fill(GetRecord, "PosTillCounts")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetRecord: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get single record, return dataset
    ' Output:
    '   Return value: dataset containing a single record
    ' Input:
    '   Database connections
    '   Zero or more parameters; assumed to be one SqlParameter object per field in database table.
    '       Parameter.ParameterName = "@"+field name (case sensitive)
    '       Parameter.Value = value to search for.
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPosTillCounts

        ' Nothing limits the result to one row. Every row matching the parameters is loaded, and
        ' with no parameters the whole table is.
        Try
            Dim strSQL As String
            Dim aliasParams As New List(Of String)

            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Hard-coded query parameters
            '   If no query parameters, build query with provided parameters
            For Each aspParam As SqlParameter In aspParams
                ' Check for leading @ by callers; problems with some data provider methods of parameter discovery
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next

            ' Assemble SQL statement
            '   Add query parameters, if needed
            If aliasParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliasParams.ToArray(), " AND ")
            End If

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetRecord = New clsDsPosTillCounts
                    sdaAdapter.Fill(GetRecord, "PosTillCounts")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetRecord: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Get single record, return dataset
    ' Input:
    '   Database connections
    '   Zero or more parameters; assumed to be one SqlParameter object per field in database table.
    '       Parameter.ParameterName = "@"+field name (case sensitive)
    '       Parameter.Value = value to search for.
    ' Output:
    '   Return value: dataset containing a single record
    ' Note:
    '   If the parameter value is a string, string wildcard matching ("like") 
    '   is used instead of exact value matching ("=").
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPosTillCounts

        ' As GetRecord above, but string values match with LIKE, so one pattern can load several
        ' rows.
        Try
            Dim strSQL As String
            Dim aliasParams As New List(Of String)

            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"

            ' Hard-coded query parameters
            '   If no query parameters, build query with provided parameters
            For Each aspParam As SqlParameter In aspParams
                ' Check for leading @ by callers; problems with some data provider methods of parameter discovery
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliasParams.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Assemble SQL statement
            '   Add query parameters, if needed
            If aliasParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliasParams.ToArray(), " AND ")
            End If

            ' Execute query
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Load dataset
                    GetRecordLike = New clsDsPosTillCounts
                    sdaAdapter.Fill(GetRecordLike, "PosTillCounts")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetRecord: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try

    End Function

    ' Fill a dataset with all records; does not send updates to database, for large dataset screening
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens its own connection from Connection.PcsConnectionString and uses no transaction. It
        ' is therefore independent of any connection or transaction a caller holds.
        Try
            Dim strSQL As String

            ' Assemble SQL statement
            strSQL = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

            ' Execute query
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Rows are added to the caller's "PosTillCounts" table. If that table has a
                    ' primary key, rows whose key is already present are refreshed instead of
                    ' added a second time.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Load dataset
                        sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub

End Class
