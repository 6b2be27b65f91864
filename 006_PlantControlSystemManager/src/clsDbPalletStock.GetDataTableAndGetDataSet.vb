' Runs read-only SELECT queries against the [PalletStock] table and returns the rows either in a
' clsDtPalletStock table or in a clsDsPalletStock dataset under the table name "PalletStock".
' Every method selects the same fourteen columns. They differ only in the filter (caller-supplied
' SqlParameters turned into equality or LIKE tests, or the fixed ID-and-date pair) and in whether
' an ORDER BY is appended. Every method that takes strOrderBy first passes it through
' IsSafeOrderBy and then appends OrderByTerm's result for it. Each call opens and disposes its own
' connection from Connection.PcsConnectionString, so calls share no state. Any failure other than
' a thread abort reaches the caller as an ApplicationException that wraps the original exception.
Partial Friend NotInheritable Class clsDbPalletStock

#Region "Table components"

    ''' <summary>
    ''' Checks that an ORDER BY clause holds only column names, brackets, commas and sort keywords
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order by (without the phrase "ORDER BY")</param>
    ''' <returns>True if the clause is safe to append to a query</returns>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' A Nothing or empty sort string is accepted without the pattern check. The calling
        ' methods still append " ORDER BY " plus OrderByTerm's result for it, so OrderByTerm alone
        ' decides what an empty sort turns into.
        If String.IsNullOrEmpty(strOrderBy) Then Return True
        ' Only a comma-separated list of column names, each optionally followed by ASC or DESC,
        ' passes. For example, "[fldPalletStockDateTime] DESC, [fldPalletStockID]" passes, but
        ' "fldPalletStockID; SELECT 1" is rejected, and so is any further word.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern)
    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the strOrderBy parameter to define the ORDER BY clause
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order by (without the phrase "ORDER BY")</param>
    ''' <param name="aspParams">An array of parameters used in the WHERE clause</param>
    ''' <returns>A clsDtPalletStock containing the data retrieved</returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPalletStock

        ' Assigned only inside the innermost Using. Any failure before that leaves through the
        ' Catch blocks, so the Return below only ever runs after a successful Fill.
        Dim dtPalletStock As clsDtPalletStock
        Dim strSQL As String

        Try
            ' One "column = placeholder" predicate per parameter is collected here and joined
            ' later, so the order of aspParams is the order of the predicates.
            Dim strWhereParts As New List(Of String)
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams
                ' The parameter name is used twice, once as the column and once as the
                ' placeholder. Without the '@', "fldPalletStockState" would produce
                ' "[fldPalletStockState] = fldPalletStockState", which compares the column with
                ' itself, so such names are refused.
                If sqlParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Trim("@") strips '@' from both ends of the name, so "@fldPalletStockState"
                ' yields "[fldPalletStockState] = @fldPalletStockState". The name must therefore
                ' be a real PalletStock column, or SQL Server rejects the query at Fill.
                strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
            Next sqlParam
            ' With no parameters, no WHERE clause is added and every row in the table is returned.
            If strWhereParts.Count > 0 Then
                ' Predicates are combined with AND only. For example, "@fldPalletStockState" and
                ' "@fldOperatorCode" give "WHERE [fldPalletStockState] = @fldPalletStockState AND
                ' [fldOperatorCode] = @fldOperatorCode".
                strSQL &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
            End If

            ' This check runs inside the Try. The ApplicationException it throws is caught by the
            ' general Catch and wrapped again, so callers see the "Invalid ORDER BY" message as
            ' the InnerException.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Appended after the WHERE clause because SQL requires ORDER BY to come last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' A fresh connection per call. Using disposes it even when Open, Fill or the query
            ' throws.
            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    ' A query that runs longer than 30 seconds fails and is reported through the
                    ' Catch below.
                    cmd.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached, and the placeholders
                    ' written into the WHERE text bind to them by name. A SqlParameter can belong
                    ' to only one parameter collection at a time, so each call needs parameter
                    ' objects not already held by another command.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dtPalletStock = New clsDtPalletStock
                        ' The connection is already open, so Fill leaves it open. Result columns
                        ' are matched to the typed table's columns by name.
                        da.Fill(dtPalletStock)
                    End Using
                End Using
                ' Closes on the success path only. On failure, disposal at End Using releases the
                ' connection.
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Every exception except a thread abort is wrapped here, including the
            ' ApplicationExceptions thrown above for a bad parameter name or sort. The original
            ' exception is kept as InnerException. The same "GetDataTable" prefix is used by every
            ' table-returning method in this file, so the message alone does not tell which
            ' overload failed.
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        ' Holds all matching rows, or an empty table when nothing matched.
        Return dtPalletStock

    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' </summary>
    ''' <param name="aspParams">An array of parameters used in the WHERE clause</param>
    ''' <returns>A clsDtPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPalletStock

        ' No ORDER BY is added, so the row order is whatever the server returns.
        Dim dtPalletStock As clsDtPalletStock
        Dim strSQL As String

        Try
            Dim strWhereParts As New List(Of String)
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            ' The same '@' rule and column-name mapping as in GetDataTableSort apply. Only the
            ' comparison operator depends on the value.
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' The operator is chosen from the runtime type of Value. A String value such as
                ' "PRD%" gives "[fldPalletStockProductCode] LIKE @fldPalletStockProductCode",
                ' which matches every code beginning with PRD. The characters %, _ and [ ] in the
                ' string act as LIKE wildcards, so the caller supplies any wildcards needed.
                If TypeOf (sqlParam.Value) Is String Then
                    strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Non-string values, including Nothing and DBNull, fall to plain equality. For
                    ' example, an Integer 3 gives "[fldPalletStockState] = @fldPalletStockState".
                    strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam
            ' Without parameters, the whole table is returned.
            If strWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
            End If

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' Binds the caller's parameter objects by name to the placeholders written
                    ' above.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dtPalletStock = New clsDtPalletStock
                        ' Fill appends rows to the newly created table, so the result never
                        ' contains rows from an earlier call.
                        da.Fill(dtPalletStock)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Wraps every failure except a thread abort under the shared "GetDataTable" prefix,
            ' keeping the original as InnerException.
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dtPalletStock

    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the strOrderBy parameter to order the results
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order by (without the phrase "ORDER BY")</param>
    ''' <param name="aspParams">An array of parameters used in the WHERE clause</param>
    ''' <returns>A clsDtPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPalletStock

        ' Combines the LIKE/equality filter of GetDataTableLike with the validated sort of
        ' GetDataTableSort.
        Dim dtPalletStock As clsDtPalletStock
        Dim strSQL As String

        Try
            Dim strWhereParts As New List(Of String)
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' String values become LIKE tests and all other values become "=" tests. A single
                ' call can mix both, joined with AND.
                If TypeOf (sqlParam.Value) Is String Then
                    strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam
            ' No parameters means no WHERE clause, so the whole table is sorted and returned.
            If strWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
            End If

            ' Validation happens after the WHERE text is built but before any connection is
            ' opened, so a rejected sort never reaches the database.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The ORDER BY follows the LIKE/equality predicates.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The placeholder names in the WHERE text must match these parameters exactly,
                    ' which they do because both come from the same ParameterName.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dtPalletStock = New clsDtPalletStock
                        ' Rows are loaded in the server's sorted order.
                        da.Fill(dtPalletStock)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' The "Invalid ORDER BY" and parameter-name errors arrive here too and are wrapped
            ' under the shared "GetDataTable" prefix.
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dtPalletStock

    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the lngfldPalletStockID and dtfldPalletStockDateTime parameter(s) in the WHERE clause.
    ''' </summary>
    ''' <param name="lngfldPalletStockID">lngfldPalletStockID value to find</param>
    ''' <param name="dtfldPalletStockDateTime">dtfldPalletStockDateTime value to find</param>
    ''' <returns>A clsDtPalletStock containing the data retrieved</returns>
    Friend Shared Overloads Function GetDataTable(ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDtPalletStock

        ' Looks up rows by the fixed pair of ID and date rather than by caller-built parameters.
        Dim dtPalletStock As clsDtPalletStock
        Dim strSQL As String

        Try
            ' Both conditions must hold. A row with the right ID but a different date and time is
            ' not returned.
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET type, here a Long, which maps
                    ' to bigint.
                    cmd.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    ' Inferred as a datetime parameter. The comparison is exact equality, so a
                    ' Date whose fractional seconds differ from the stored value matches no row.
                    cmd.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dtPalletStock = New clsDtPalletStock
                        ' When nothing matches, the table is returned empty rather than as
                        ' Nothing.
                        da.Fill(dtPalletStock)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Uses the same wrapping and prefix as the parameter-array overloads.
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dtPalletStock

    End Function

    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the lngfldPalletStockID and dtfldPalletStockDateTime parameter(s) in the WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order by (without the phrase "ORDER BY")</param>
    ''' <param name="lngfldPalletStockID">lngfldPalletStockID value to find</param>
    ''' <param name="dtfldPalletStockDateTime">dtfldPalletStockDateTime value to find</param>
    ''' <returns>A clsDtPalletStock containing the data retrieved</returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDtPalletStock

        ' The key-lookup counterpart of GetDataTable, with a validated sort appended.
        Dim dtPalletStock As clsDtPalletStock
        Dim strSQL As String

        Try
            ' Here the sort is checked before the SQL text is built, unlike the parameter-array
            ' versions. A rejection still passes through the Catch and is wrapped.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The ORDER BY is appended directly after the fixed two-column WHERE clause.
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime ORDER BY " & OrderByTerm(strOrderBy)
            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The parameter names must equal the placeholders in the SQL text above.
                    cmd.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    cmd.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dtPalletStock = New clsDtPalletStock
                        ' Rows are loaded in the order given by the sort.
                        da.Fill(dtPalletStock)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Wraps the validation error or any database error, keeping the original as
            ' InnerException.
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dtPalletStock

    End Function


    ''' <summary>
    ''' Retrieves all data from the [PalletStock] table as a dataset
    ''' </summary>
    ''' <returns>A clsDsPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataSet() As clsDsPalletStock

        ' Returns a dataset rather than a table.
        Dim dsPalletStock As clsDsPalletStock
        Dim strSQL As String

        Try
            ' No WHERE and no ORDER BY, so every row comes back in the server's order.
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dsPalletStock = New clsDsPalletStock
                        ' The table name puts the rows into the dataset's DataTable named
                        ' "PalletStock". Fill creates that table if the dataset does not already
                        ' have one by that name.
                        da.Fill(dsPalletStock, "PalletStock")
                    End Using
                End Using
                ' Runs only on success. The Using block disposes the connection on failure.
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Dataset methods use the "GetDataSet" prefix instead of "GetDataTable", keeping the
            ' original error as InnerException.
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dsPalletStock

    End Function


    ''' <summary>
    ''' Retrieves all data from the [PalletStock] table as a dataset
    ''' using the strOrderBy parameter to define the ORDER BY clause
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order by (without the phrase "ORDER BY")</param>
    ''' <returns>A clsDsPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPalletStock

        ' Like GetDataSet but sorted. There is no filter, so the whole table is returned.
        Dim dsPalletStock As clsDsPalletStock
        Dim strSQL As String

        Try
            ' Rejected text never reaches the SQL string. The exception is wrapped by the Catch
            ' below.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The ORDER BY is appended straight after FROM because there is no WHERE clause.
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] ORDER BY " & OrderByTerm(strOrderBy)
            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dsPalletStock = New clsDsPalletStock
                        ' Fills the "PalletStock" table inside the new dataset.
                        da.Fill(dsPalletStock, "PalletStock")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Wraps the sort-validation error or any database error under the "GetDataSet" prefix.
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dsPalletStock

    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the aspParams parameters in the WHERE clause.
    ''' </summary>
    ''' <param name="aspParams">An array of parameters used in the WHERE clause</param>
    ''' <returns>A clsDsPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock

        ' Equality-only filtering, like GetDataTableSort's parameter loop, but the rows go into a
        ' dataset.
        Dim dsPalletStock As clsDsPalletStock
        Dim strSQL As String

        Try
            Dim strWhereParts As New List(Of String)
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            ' Each parameter name, minus its '@', is treated as a PalletStock column and tested
            ' with "=" whatever its value type.
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' For example, "@fldPalletLocationID" gives "[fldPalletLocationID] =
                ' @fldPalletLocationID".
                strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
            Next sqlParam
            ' An empty aspParams array leaves the query unfiltered.
            If strWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
            End If

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' Attaches the caller's parameter objects, which the placeholders above refer
                    ' to by name.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dsPalletStock = New clsDsPalletStock
                        ' Rows land in the dataset's "PalletStock" table.
                        da.Fill(dsPalletStock, "PalletStock")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Wraps a missing-'@' error or any database error, keeping the original as
            ' InnerException.
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dsPalletStock

    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the aspParams parameters in the WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order by (without the phrase "ORDER BY")</param>
    ''' <param name="aspParams">An array of parameters used in the WHERE clause</param>
    ''' <returns>A clsDsPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock

        ' Equality filter plus validated sort, returned as a dataset.
        Dim dsPalletStock As clsDsPalletStock
        Dim strSQL As String

        Try
            Dim strWhereParts As New List(Of String)
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            ' Builds one "=" predicate per parameter, using the same '@' rule as the other
            ' parameter-array methods.
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
            Next sqlParam
            ' Predicates are joined with AND, so every condition must hold for a row to be
            ' returned.
            If strWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
            End If

            ' Checked after the WHERE text is built and before the database is contacted.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Must come after the WHERE clause so the SQL stays valid.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dsPalletStock = New clsDsPalletStock
                        ' Rows arrive already sorted in the dataset's "PalletStock" table.
                        da.Fill(dsPalletStock, "PalletStock")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Both the ORDER BY rejection and the parameter-name error end up wrapped here.
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dsPalletStock

    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the aspParams parameters in the WHERE clause.
    ''' </summary>
    ''' <param name="aspParams">An array of parameters used in the WHERE clause</param>
    ''' <returns>A clsDsPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock

        ' The dataset counterpart of GetDataTableLike, with no sorting.
        Dim dsPalletStock As clsDsPalletStock
        Dim strSQL As String

        Try
            Dim strWhereParts As New List(Of String)
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            ' Rejects any name without a leading '@' before any SQL is run.
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' String values use LIKE, so a value of "%ABC%" matches any row whose column
                ' contains ABC.
                If TypeOf (sqlParam.Value) Is String Then
                    strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Every non-string value, Nothing included, is compared with "=".
                    strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam
            ' With no parameters, the whole table is returned.
            If strWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
            End If

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The parameter objects themselves carry the values, so no value is placed
                    ' into the SQL text.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dsPalletStock = New clsDsPalletStock
                        ' Rows go into the dataset's "PalletStock" table.
                        da.Fill(dsPalletStock, "PalletStock")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Wraps any failure except a thread abort under the "GetDataSet" prefix.
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dsPalletStock

    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the aspParams parameters in the WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order by (without the phrase "ORDER BY")</param>
    ''' <param name="aspParams">An array of parameters used in the WHERE clause</param>
    ''' <returns>A clsDsPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock

        ' The most general dataset query: a LIKE/equality filter and a validated sort.
        Dim dsPalletStock As clsDsPalletStock
        Dim strSQL As String

        Try
            Dim strWhereParts As New List(Of String)
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            ' Each parameter adds exactly one predicate, so passing the same name twice yields two
            ' predicates on the same column.
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' For example, String "B12_" on "@fldPalletStockBatchNo" gives a LIKE test in
                ' which "_" matches any single character.
                If TypeOf (sqlParam.Value) Is String Then
                    strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    strWhereParts.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam
            If strWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
            End If

            ' Validation happens after the WHERE clause is built and before the connection is
            ' opened.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Appended after the LIKE/equality predicates.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' Binds the caller's parameters by the names used in the WHERE text.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dsPalletStock = New clsDsPalletStock
                        ' Fills the dataset's "PalletStock" table in sorted order.
                        da.Fill(dsPalletStock, "PalletStock")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Wraps the validation error or any database error under the "GetDataSet" prefix.
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dsPalletStock

    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the lngfldPalletStockID and dtfldPalletStockDateTime parameter(s) in the WHERE clause.
    ''' </summary>
    ''' <param name="lngfldPalletStockID">lngfldPalletStockID value to find</param>
    ''' <param name="dtfldPalletStockDateTime">dtfldPalletStockDateTime value to find</param>
    ''' <returns>A clsDsPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataSet(ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStock

        ' The dataset version of the ID-and-date lookup.
        Dim dsPalletStock As clsDsPalletStock
        Dim strSQL As String

        Try
            ' The row must match both the ID and the exact date and time.
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' Inferred as bigint from the Long argument.
                    cmd.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    ' Inferred as datetime from the Date argument. An exact-equality match is
                    ' required.
                    cmd.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dsPalletStock = New clsDsPalletStock
                        ' If no row matches, the dataset's "PalletStock" table holds zero rows.
                        da.Fill(dsPalletStock, "PalletStock")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Wraps any database failure, keeping the original as InnerException.
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dsPalletStock

    End Function


    ''' <summary>
    ''' Retrieves data from the [PalletStock] table
    ''' using the lngfldPalletStockID and dtfldPalletStockDateTime parameter(s) in the WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order by (without the phrase "ORDER BY")</param>
    ''' <param name="lngfldPalletStockID">lngfldPalletStockID value to find</param>
    ''' <param name="dtfldPalletStockDateTime">dtfldPalletStockDateTime value to find</param>
    ''' <returns>A clsDsPalletStock containing the data retrieved</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStock

        ' The ID-and-date lookup with a validated sort, returned as a dataset.
        Dim dsPalletStock As clsDsPalletStock
        Dim strSQL As String

        Try
            ' Checked first, before the SQL is built or a connection is opened.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The ORDER BY follows the fixed WHERE clause on ID and date.
            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime ORDER BY " & OrderByTerm(strOrderBy)
            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    ' The names must match the placeholders in the SQL text exactly.
                    cmd.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        dsPalletStock = New clsDsPalletStock
                        ' Rows go into the dataset's "PalletStock" table in sorted order.
                        da.Fill(dsPalletStock, "PalletStock")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            'Keep Calm & Carry On
            Throw
        Catch exp As Exception
            ' Wraps the ORDER BY rejection or any database error under the "GetDataSet" prefix.
            Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & exp.Message, exp)
        End Try

        Return dsPalletStock

    End Function


#End Region

End Class
