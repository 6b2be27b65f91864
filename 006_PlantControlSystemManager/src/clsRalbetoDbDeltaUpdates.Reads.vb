' Runs read-only SELECT queries against the DeltaUpdates table and returns the rows in one of
' three shapes: the typed clsRalbetoDtDeltaUpdates table, the typed clsRalbetoDsDeltaUpdates set,
' or a single clsRalbetoDrDeltaUpdates row. Every query selects the same four columns. The filter
' comes either from a fixed @DeltaID parameter or from caller-supplied SqlParameters whose names
' are checked against those columns by IsColumnName. Every sort expression passes through
' CheckOrderBy before it is concatenated into the SQL text. Most methods open and dispose their
' own connection from Connection.RalbetoConnectionString, while GetDataRow runs on a connection
' the caller supplies.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Partial Friend NotInheritable Class clsRalbetoDbDeltaUpdates

#Region " Public Methods "

    '-------------------------------------------------------------------
    '	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray ByVal aspParams As SqlParameter()) As clsRalbetoDtDeltaUpdates
    '		<summary>
    '		Fills a clsRalbetoDtDeltaUpdates using "Like" on strings and "=" on all other types.
    '		Automatically matches parameter names to the column names in the where
    '		statement and allows selection of multiple columns.
    '		</summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeltaUpdates
        ' The whole build-and-run sequence sits inside Try. A rejected parameter name or sort
        ' expression thrown below is therefore caught by the general handler and reaches the
        ' caller wrapped in a second ApplicationException, with the validation message kept in the
        ' text and as InnerException. No connection is opened until all of this validation has
        ' finished.
        Try
            ' Collects one condition per parameter. After the loop the conditions are joined with
            ' AND, so a row is returned only if it meets every one of them.
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            ' Each parameter name doubles as a column name, so '@Operation' filters the Operation
            ' column. Both checks run for a parameter before its condition is added.
            For Each spParam As SqlParameter In aspParams
                ' Requiring the '@' keeps the placeholder written into the SQL text identical to
                ' the name the SqlParameter is bound under, which is how the server pairs values
                ' with placeholders.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' characters from both ends, so '@DeltaID' yields 'DeltaID'. Only
                ' the four selected columns pass, compared without regard to case, which limits
                ' the text placed inside the brackets below to a known column name.
                If Not IsColumnName(spParam.ParameterName.Trim(New Char() {CChar("@")})) Then Throw New ApplicationException("Unknown column. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the column or on DbType.
                ' A String value such as 'Press%' gives '[UpdatedTable] LIKE @UpdatedTable', so %
                ' and _ act as wildcards, while an Int32 value of 5 gives '[DeltaID] = @DeltaID'.
                ' A Value of Nothing or DBNull is not a String and takes the '=' branch.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With '@UpdatedTable' = 'Press%' and '@Operation' = 'I', the text becomes '... FROM
            ' [DeltaUpdates] WHERE [UpdatedTable] LIKE @UpdatedTable AND [Operation] LIKE
            ' @Operation'. With no parameters the WHERE clause is left out and the whole table is
            ' read.
            If (astrWhere.Count > 0) Then strSelectCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY has to follow the WHERE clause, so it is appended only after the filter is
            ' complete. A sort expression cannot be sent as a SQL parameter, which is why it is
            ' inserted as text after CheckOrderBy has accepted it.
            strSelectCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Each call opens its own connection and releases it when the Using block ends,
            ' including when Fill throws.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    ' CommandTimeout is in seconds. A query running longer than fifteen seconds
                    ' fails with a timeout exception, which the general handler then wraps.
                    scCommand.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are attached to this command, not
                    ' copies, so their names must match the placeholders written into the WHERE
                    ' text. ADO.NET refuses a parameter that already belongs to another command's
                    ' collection.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Assigning the new typed table to the function name before Fill makes it
                        ' the return value. When no row matches, the caller gets an empty table,
                        ' not Nothing.
                        GetDataTableLikeSort = New clsRalbetoDtDeltaUpdates
                        sdaAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            ' Catch ex As Exception would also catch ThreadAbortException, which is why the
            ' narrower handler above comes first and rethrows that exception without wrapping it.
            ' Every other failure is wrapped here with the original exception kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataTable(ByVal intDeltaID As Int32) As clsRalbetoDtDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDtDeltaUpdates via the predefined Select statement.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal intDeltaID As Int32) As clsRalbetoDtDeltaUpdates
        ' The SQL text is fixed and the id always travels as a parameter, so unlike the ParamArray
        ' overloads there is nothing to validate. The Try guards only the database work.
        Try
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Int32 argument, so @DeltaID is
                    ' sent as an int and compared directly with [DeltaID].
                    scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTable = New clsRalbetoDtDeltaUpdates
                        ' An id with no matching row leaves the table empty, so callers should
                        ' test Rows.Count rather than check for Nothing.
                        sdaAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intDeltaID As Int32) As clsRalbetoDtDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDtDeltaUpdates via the predefined Select statement.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intDeltaID As Int32) As clsRalbetoDtDeltaUpdates
        ' CheckOrderBy runs while the SQL string is being built, so an invalid sort expression
        ' throws before the connection opens and is wrapped by the general handler.
        Try
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsRalbetoDtDeltaUpdates
                        ' Fill adds the rows in the order the reader delivers them, which is the
                        ' order given by the ORDER BY clause.
                        sdaAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataSet() As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates via the predefined Select statement.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataSet() As clsRalbetoDsDeltaUpdates
        ' Reads every row of DeltaUpdates with no filter and no ORDER BY, so the row order is
        ' whatever the server returns.
        Try
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsDeltaUpdates
                        ' Fill with a table name puts the rows into the DataSet table named
                        ' 'DeltaUpdates'. If the typed set already defines a table by that name it
                        ' is filled; otherwise the adapter creates one.
                        sdaAdapter.Fill(GetDataSet, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates via the predefined Select statement.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsDeltaUpdates
        ' Same full-table read as GetDataSet(), but with no WHERE clause the validated sort
        ' expression follows FROM directly.
        Try
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetDataSetSort, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataSet(ParamArray ByVal aspParams As SqlParameter()) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates using "=" on all types.
    '       Automatically matches parameter names to the column names in the 
    '       where statement and allows selection from multiple columns.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        ' Every parameter becomes an equality test whatever the type of its value. A String such
        ' as 'Press%' is therefore matched literally, % included, unlike in the Like overloads.
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The bracketed column name comes from the parameter name, not from
                ' SqlParameter.SourceColumn, so the name alone decides which column is filtered.
                If Not IsColumnName(spParam.ParameterName.Trim(New Char() {CChar("@")})) Then Throw New ApplicationException("Unknown column. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            ' Example: '@DeltaID' = 12 and '@Operation' = 'D' give 'WHERE [DeltaID] = @DeltaID AND
            ' [Operation] = @Operation'. An empty parameter list returns every row, just as
            ' GetDataSet() does.
            If (astrWhere.Count > 0) Then strSelectCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Placeholders and bound values both come from aspParams, so each name written
                    ' into the WHERE text has a matching parameter on the command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetDataSet, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray ByVal aspParams As SqlParameter()) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates using "=" on all types.
    '       Automatically matches parameter names to the column names in the 
    '       where statement and allows selection from multiple columns.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        ' Combines the equality filter of GetDataSet(ParamArray) with a validated ORDER BY. The
        ' filter is built first and the sort is appended last.
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsColumnName(spParam.ParameterName.Trim(New Char() {CChar("@")})) Then Throw New ApplicationException("Unknown column. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If (astrWhere.Count > 0) Then strSelectCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' Once CheckOrderBy accepts a sort such as 'UpdatedTable, DeltaID DESC', it is
            ' appended word for word, giving for example '... WHERE [Operation] = @Operation ORDER
            ' BY UpdatedTable, DeltaID DESC'.
            strSelectCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetDataSetSort, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataSetLike(ParamArray ByVal aspParams As SqlParameter()) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates using "Like" on strings and "=" on all other types.
    '       Automatically matches parameter names to the column names in the 
    '       where statement and allows selection from multiple columns.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        ' Uses the same LIKE-or-equals choice as GetDataTableLikeSort, but fills the typed DataSet
        ' and applies no sort.
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsColumnName(spParam.ParameterName.Trim(New Char() {CChar("@")})) Then Throw New ApplicationException("Unknown column. Parameter: " & spParam.ParameterName)
                ' With LIKE, a string value that contains no '%' or '_' still matches only exactly
                ' equal text. The wildcard characters are what widen the match.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (astrWhere.Count > 0) Then strSelectCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetDataSetLike, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ParamArray ByVal aspParams As SqlParameter()) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates using "Like" on strings and "=" on all other types.
    '       Automatically matches parameter names to the column names in the 
    '       where statement and allows selection from multiple columns.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        ' The most general DataSet query here: LIKE for string values, '=' for everything else,
        ' AND between the conditions and a validated ORDER BY at the end.
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsColumnName(spParam.ParameterName.Trim(New Char() {CChar("@")})) Then Throw New ApplicationException("Unknown column. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (astrWhere.Count > 0) Then strSelectCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' Example: strOrderBy 'DeltaID desc' with '@PrimaryKey' = '42%' gives '... WHERE
            ' [PrimaryKey] LIKE @PrimaryKey ORDER BY DeltaID desc'. The sort keeps the caller's
            ' spelling and case because CheckOrderBy returns its input unchanged.
            strSelectCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetDataSetLikeSort, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataSet(ByVal intDeltaID As Int32) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates via the predefined Select statement.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal intDeltaID As Int32) As clsRalbetoDsDeltaUpdates
        ' Runs the same fixed @DeltaID query as GetDataTable(Int32), but the rows go into the
        ' typed DataSet under 'DeltaUpdates' instead of a standalone table.
        Try
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetDataSet, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intDeltaID As Int32) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates via the predefined Select statement.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intDeltaID As Int32) As clsRalbetoDsDeltaUpdates
        ' Overload resolution tells this method apart from GetDataSetSort(String, ParamArray) by
        ' its Int32 second argument. Passing SqlParameters instead selects the version that builds
        ' the filter.
        Try
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetDataSetSort, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetRecord(ByVal intDeltaID As Int32) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates via the predefined Select statement.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal intDeltaID As Int32) As clsRalbetoDsDeltaUpdates
        ' Returns a DataSet even though one record is requested. Its table holds every row with
        ' the given DeltaID and is empty when none match.
        Try
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetRecord, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetRecord: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetRecord(ParamArray ByVal aspParams As SqlParameter()) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates using "=" on all types.
    '       Automatically matches parameter names to the column names in the 
    '       where statement and allows selection from multiple columns.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        ' Builds the same equality-only filter as GetDataSet(ParamArray). Nothing limits the
        ' result to one row, so callers that expect a single record should check Rows.Count of the
        ' 'DeltaUpdates' table.
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsColumnName(spParam.ParameterName.Trim(New Char() {CChar("@")})) Then Throw New ApplicationException("Unknown column. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If (astrWhere.Count > 0) Then strSelectCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetRecord, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetRecord: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------
    '   Friend Shared Function GetRecordLike(ParamArray ByVal aspParams As SqlParameter()) As clsRalbetoDsDeltaUpdates
    '       <summary>
    '       Fills a clsRalbetoDsDeltaUpdates using "Like" on strings and "=" on all other types.
    '       Automatically matches parameter names to the column names in the 
    '       where statement and allows selection from multiple columns.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        ' Wildcard form of GetRecord. A string value such as 'Line_%' compares with LIKE and can
        ' match many rows, and every match is returned.
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not IsColumnName(spParam.ParameterName.Trim(New Char() {CChar("@")})) Then Throw New ApplicationException("Unknown column. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (astrWhere.Count > 0) Then strSelectCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsRalbetoDsDeltaUpdates
                        sdaAdapter.Fill(GetRecordLike, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetRecord: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Partial Default class clsRalbetoDrDeltaUpdates "

    '-------------------------------------------------------------------
    '   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrDeltaUpdates
    '       <summary>
    '       Returns the first clsRalbetoDrDeltaUpdates read via the predefined Select
    '       statement on the given connection, or Nothing if there is none.
    '       </summary>
    '-------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrDeltaUpdates
        Dim drDeltaUpdates As clsRalbetoDrDeltaUpdates
        ' Preset so that an empty result leaves the return value as Nothing rather than a row.
        GetDataRow = Nothing
        Try
            ' There is no WHERE or ORDER BY, so 'first' means the first row the server returns
            ' when reading the whole table unsorted.
            Dim strSelectCommand As String = _
                "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            ' The caller owns this connection, which is never opened or closed here.
            ' SqlDataAdapter.Fill opens a closed connection only for the fill and closes it again,
            ' and leaves an open one open.
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDeltaUpdates As New clsRalbetoDtDeltaUpdates
                        sdaAdapter.Fill(dtDeltaUpdates)
                        ' Only the first row is kept. Any further rows loaded by Fill are not
                        ' returned.
                        If (dtDeltaUpdates.Rows.Count > 0) Then
                            drDeltaUpdates = dtDeltaUpdates.Rows(0)
                            GetDataRow = drDeltaUpdates
                        End If
                    End Using
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            '-- Auto generated code. Do not modify.
            Throw
        Catch ex As Exception
            ' Failures caused by the caller's connection are wrapped the same way as query errors,
            ' including a Nothing connection, which Fill rejects.
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataRow: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Private Methods "

    '-------------------------------------------------------------------
    '   Private Shared Function IsColumnName(ByVal strName As String) As Boolean
    '       <summary>
    '       Returns True if the name (optionally in brackets) is a column of
    '       the table "DeltaUpdates".
    '       </summary>
    '-------------------------------------------------------------------
    Private Shared Function IsColumnName(ByVal strName As String) As Boolean
        ' Nothing is reported as an unknown name rather than raising an exception, so callers
        ' handle it like any other column that is not in the list.
        If strName Is Nothing Then Return False
        Dim strColumn As String = strName.Trim()
        ' One enclosing pair of brackets is stripped, so '[Operation]' and 'Operation' are
        ' equivalent. The length test keeps a lone '[' from being cut, and '[]' reduces to an
        ' empty name that matches nothing.
        If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
        ' The list mirrors the four columns named in every SELECT in this class. A column added to
        ' those queries must also be added here, or parameters and sort keys for it are refused.
        For Each strKnown As String In New String() {"DeltaID", "UpdatedTable", "PrimaryKey", "Operation"}
            ' The comparison is ordinal and ignores case, so 'deltaid' is accepted. The SQL text
            ' still uses the caller's spelling.
            If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    '-------------------------------------------------------------------
    '   Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    '       <summary>
    '       Returns the sort expression if it only lists columns of the table,
    '       each optionally followed by ASC or DESC.
    '       </summary>
    '-------------------------------------------------------------------
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' A missing sort expression throws, so callers of the Sort methods always have to pass
        ' one.
        If strOrderBy Is Nothing Then Throw New ApplicationException("Invalid sort expression.")
        ' Each comma-separated item is checked on its own. A trailing or doubled comma produces an
        ' empty item, which fails the word-count test.
        For Each strPart As String In strOrderBy.Split(New Char() {","c})
            ' Spaces and tabs both separate words and empty entries are dropped, so 'DeltaID
            ' DESC' splits into exactly two words.
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Trace of 'UpdatedTable DESC, DeltaID': the first item splits into 'UpdatedTable' and
            ' 'DESC', the second into 'DeltaID', and both pass. An empty string, 'DeltaID DESC
            ' NULLS' with three words, and an unknown name such as 'Foo' all throw.
            If astrWords.Length = 0 OrElse astrWords.Length > 2 OrElse Not IsColumnName(astrWords(0)) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The direction word is compared without regard to case, so 'desc' passes. Any other
            ' second word throws.
            If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        Next
        ' The input is returned as given, not rebuilt from the checked words, so spacing and
        ' letter case reach the SQL text exactly as the caller wrote them.
        Return strOrderBy
    End Function

#End Region

End Class
