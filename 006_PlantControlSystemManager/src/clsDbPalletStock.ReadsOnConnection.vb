' Reads rows of the PalletStock table over a caller-supplied SqlConnection and returns them as a
' typed table, a typed dataset or a single typed row. Each method follows one pattern. It builds a
' SELECT over the same fourteen columns, optionally narrows it by the two-column key (ID plus
' date/time) or by caller-built SqlParameters, and optionally appends an ORDER BY from
' OrderByTerm. A SqlDataAdapter then fills a freshly created result object. The caller owns the
' connection, and the adapter opens it for the fill only if it is closed, leaving it as it found
' it. Any failure other than a thread abort is rethrown as an ApplicationException that names the
' method and table and keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbPalletStock

    ''' <summary>
    ''' Returns the rows whose composite key, fldPalletStockID together with fldPalletStockDateTime,
    ''' equals the two arguments. The result is a typed table rather than a dataset, and it is an
    ''' empty table, not Nothing, when no row matches.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDbPalletStock.clsDtPalletStock
        Try
            ' Both key columns are compared for equality, so the date argument must carry the full
            ' stored time, not just the day. For example, a row stored at 08:15:00 is not found by
            ' passing midnight of that day.
            Const strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' The query may run for thirty seconds. A timeout raises a SqlException, which the
                ' general catch below rewraps like any other failure.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so the Long is sent as
                ' bigint and the Date as datetime. The names must match the placeholders written
                ' in strSql exactly, or the server reports an undeclared variable.
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The typed table is created first so Fill loads rows into its schema. If Fill
                    ' throws, control leaves through the catch, so the caller never receives a
                    ' half-filled table.
                    GetDataTable = New clsDtPalletStock
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, such as an SQL error, a timeout or a connection failure,
            ' becomes an ApplicationException whose message names the method and table. The
            ' original exception is kept as InnerException so callers can still inspect the server
            ' error.
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Performs the same key lookup as GetDataTable, but with the rows ordered by the text
    ''' OrderByTerm returns for strOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDbPalletStock.clsDtPalletStock
        Try
            ' strOrderBy must be a valid ORDER BY list such as "[fldPalletStockDateTime] DESC".
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime ORDER BY " & OrderByTerm(strOrderBy)
            ' OrderByTerm's result is spliced into the statement text because ORDER BY columns
            ' cannot be sent as SqlParameters. The key values, by contrast, still travel as
            ' parameters below.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtPalletStock
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns the whole PalletStock table, unfiltered and in whatever order the server yields,
    ''' inside a new typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsPalletStock
        Try
            Const strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPalletStock
                    ' Naming the source table makes the adapter put the rows into the dataset
                    ' table called PalletStock, creating it if none exists by that name. Callers
                    ' read the result from that table.
                    daAdapter.Fill(GetDataSet, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole table, as the one-argument GetDataSet does, but sorted by the ORDER BY
    ''' text that OrderByTerm builds from strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsPalletStock
        Try
            ' No WHERE clause precedes the ORDER BY, so every row of PalletStock is returned, only
            ' reordered.
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]" + " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPalletStock
                    daAdapter.Fill(GetDataSetSort, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim astrParams As New List(Of String)
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            For Each spParam In aspParams
                ' The leading @ is required because the name serves both as the SQL placeholder
                ' and, with the @ removed, as the column name. A name without it stops the call
                ' before any query runs, and the catch below rewraps that exception as well.
                If spParam.ParameterName.StartsWith("@") Then
                    ' Trim removes every @ at either end of the name, so "@fldPalletStockState"
                    ' gives the column [fldPalletStockState]. The remaining name must be a real
                    ' PalletStock column, or the server rejects the statement.
                    astrParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam
            ' With no parameters the WHERE clause is skipped and the whole table comes back. Two
            ' parameters give, for example, " WHERE [fldPalletStockState] = @fldPalletStockState
            ' AND [fldOperatorCode] = @fldOperatorCode".
            If astrParams.Count > 0 Then
                strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's own parameter objects are attached, so their types and values reach
                ' the server exactly as the caller built them. The conditions above refer to them
                ' only by name.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPalletStock
                    daAdapter.Fill(GetDataSet, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Applies the same equality filtering as the ParamArray GetDataSet, followed by an ORDER BY
    ''' built from strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim astrParams As New List(Of String)
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    astrParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam
            If astrParams.Count > 0 Then
                strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            ' ORDER BY must come after the optional WHERE clause, so it is appended only once the
            ' conditions are joined. If it were appended earlier, the statement would not parse.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPalletStock
                    daAdapter.Fill(GetDataSetSort, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim astrParams As New List(Of String)
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    ' The choice depends only on the runtime type of Value. Numbers, dates,
                    ' Booleans, Nothing and DBNull all get "=", while a String with no %, _ or [
                    ' characters matches in the same way as an equality test.
                    If TypeOf spParam.Value Is String Then
                        astrParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam
            If astrParams.Count > 0 Then
                strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Because LIKE versus "=" was decided from each parameter's current Value,
                ' changing a value's type after this point would not change the operator already
                ' written into strSql.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsPalletStock
                    daAdapter.Fill(GetDataSetLike, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines GetDataSetLike's LIKE-or-equals filtering with the ORDER BY that OrderByTerm builds
    ''' from strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim astrParams As New List(Of String)
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    If TypeOf spParam.Value Is String Then
                        astrParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam
            If astrParams.Count > 0 Then
                strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            ' Sorting is appended last, after the optional WHERE, so an empty parameter list still
            ' yields the whole table, sorted.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsPalletStock
                    daAdapter.Fill(GetDataSetLikeSort, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    ' Overload accepting a single value for each parameter
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStock
        Try
            ' Runs the same key query as GetDataTable, but the matching rows go into the
            ' PalletStock table of a new typed dataset instead of a standalone table.
            Const strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPalletStock
                    daAdapter.Fill(GetDataSet, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStock
        Try
            ' Performs the dataset key lookup above, sorted by the text OrderByTerm builds from
            ' strOrderBy, which is concatenated after the two key conditions.
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPalletStock
                    daAdapter.Fill(GetDataSetSort, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    ' Overload accepting a single value for each parameter
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStock
        Try
            ' Runs exactly the key query of the key-based GetDataSet and also returns a dataset. A
            ' missing record therefore shows up as an empty PalletStock table rather than as
            ' Nothing, so callers must check the row count.
            Const strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsPalletStock
                    daAdapter.Fill(GetRecord, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetRecord: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Uses the same equality-only parameter filter as the ParamArray GetDataSet. With no
    ''' parameters it returns every row, so a caller wanting one record must pass parameters that
    ''' narrow the result to it.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim astrParams As New List(Of String)
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    astrParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam
            If astrParams.Count > 0 Then
                strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsPalletStock
                    daAdapter.Fill(GetRecord, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetRecord: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the LIKE-capable filter of GetDataSetLike. A string pattern such as "%" matches many
    ''' rows, so the returned PalletStock table can hold more than one record.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim astrParams As New List(Of String)
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    If TypeOf spParam.Value Is String Then
                        astrParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam
            If astrParams.Count > 0 Then
                strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsPalletStock
                    daAdapter.Fill(GetRecordLike, "PalletStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetRecord: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the whole PalletStock table as a typed row, or Nothing when the
    ''' table is empty. No WHERE or ORDER BY is applied, so which row comes first depends on the
    ''' order the server returns.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbPalletStock.clsDrPalletStock
        ' Setting the result to Nothing up front makes the empty-table outcome explicit, since the
        ' assignment further down happens only when a row exists.
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            ' The command is enlisted in stTransaction, so the read can run on a connection that
            ' has a pending transaction and sees that transaction's uncommitted changes. Passing
            ' Nothing runs the read outside any transaction.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The whole table is read into this local typed table. Only its first row is
                    ' handed back, and the table itself is disposed when the block ends.
                    Using dtPalletStock As New clsDbPalletStock.clsDtPalletStock
                        daAdapter.Fill(dtPalletStock)
                        ' The count is checked first because indexing Rows(0) on an empty table
                        ' throws. An empty table leaves the result as Nothing.
                        If (dtPalletStock.Rows.Count > 0) Then
                            ' CType narrows the untyped DataRow to the typed row class so callers
                            ' can use the typed row members.
                            GetDataRow = CType(dtPalletStock.Rows(0), clsDbPalletStock.clsDrPalletStock)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

End Class
