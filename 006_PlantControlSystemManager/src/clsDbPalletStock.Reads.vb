' Reads rows of the PalletStock table into typed dataset, table and row objects, and every query
' selects the same fourteen columns in the same order. The GetRecord methods open their own
' connection from Connection.PcsConnectionString and return a clsDsPalletStock. The GetDataRow and
' GetDataTable methods run on a connection the caller supplies and return a single
' clsDrPalletStock or a whole clsDtPalletStock. The filtered overloads build their WHERE clause
' from the names of the caller's SqlParameter objects, one equality or LIKE test per parameter
' joined with AND, then attach those same parameters to the command. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as its inner exception.
Partial Friend NotInheritable Class clsDbPalletStock

#Region " SELECT "

    ''' <summary>
    ''' Fetches the rows whose ID and timestamp both equal the given values. It opens and closes its
    ''' own connection, so callers need no connection of their own. If nothing matches, the returned
    ''' dataset holds an empty "PalletStock" table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetRecord(lngfldPalletStockID As Long, dtfldPalletStockDateTime As Date) As clsDsPalletStock

        Dim dsProduct As clsDsPalletStock

        Try

            ' Both conditions must hold, so the timestamp has to equal the stored value exactly,
            ' down to the precision SQL Server keeps for the column.
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            ' The connection lives only inside this Using block, so nothing returned from here
            ' holds it open.
            Using scSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scSQL.Open()

                Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scSQL)

                    ' The timeout is in seconds; a query running longer raises a SqlException,
                    ' which the general handler below wraps.
                    scmdSQLSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value, so the Long goes as
                    ' BigInt and the Date as DateTime.
                    scmdSQLSelect.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    scmdSQLSelect.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

                    Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)

                        ' The dataset is filled into a table named "PalletStock", which is where
                        ' callers find the rows after the call returns.
                        dsProduct = New clsDsPalletStock
                        sdaSQL.Fill(dsProduct, "PalletStock")

                    End Using

                End Using

                ' Close runs only on the success path; when an exception is thrown, the end of the
                ' Using block still disposes the connection.
                scSQL.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' ThreadAbortException is caught before the general handler so it propagates unchanged
            ' instead of being wrapped in an ApplicationException.
            Throw

        Catch ex As Exception

            ' The database message is copied into the new message and the original exception is
            ' kept as InnerException, so callers see both the table name and the cause.
            Throw New ApplicationException("clsDbPalletStock.GetRecord: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        ' dsProduct is always assigned when control reaches here, because any failure before the
        ' Fill leaves through one of the Throw statements.
        Return dsProduct

    End Function

    Friend Shared Function GetRecord(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock

        Dim dsProduct As clsDsPalletStock

        Try

            Dim strSQL As String
            ' Holds one condition per parameter; the conditions are joined with " AND " once the
            ' loop finishes.
            Dim sQueryBuilder As New List(Of String)

            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                ' The name becomes both the column name and the SQL placeholder, so a name without
                ' "@" would not work as a placeholder. Such a name is rejected before any SQL
                ' runs.
                If Not spParameter.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Trim removes "@" from both ends of the name, so "@fldPalletStockState" becomes
                ' the bracketed column "[fldPalletStockState]".
                sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)

            Next

            ' With an empty parameter array no WHERE is added, and the query returns the whole
            ' table.
            If sQueryBuilder.Count > 0 Then
                strSQL &= " WHERE " & Join(sQueryBuilder.ToArray, " AND ")
            End If

            Using scSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scSQL.Open()

                Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scSQL)

                    scmdSQLSelect.CommandTimeout = 30
                    ' The placeholders in strSQL were built from these same parameter names, so
                    ' each placeholder has a matching parameter. The caller's own SqlParameter
                    ' objects are attached, not copies.
                    scmdSQLSelect.Parameters.AddRange(aspParams)

                    Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)

                        dsProduct = New clsDsPalletStock
                        sdaSQL.Fill(dsProduct, "PalletStock")

                    End Using

                End Using

                scSQL.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetRecord: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dsProduct

    End Function

    ''' <summary>
    ''' Same as the filtered GetRecord, except that string values are matched with LIKE. The caller
    ''' therefore supplies any wildcards in the value itself: "AB%" for fldPalletStockProductCode
    ''' matches codes beginning with AB, while "AB" alone matches only AB.
    ''' </summary>
    Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock

        Dim dsProduct As clsDsPalletStock

        Try

            Dim strSQL As String
            Dim sQueryBuilder As New List(Of String)

            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' The choice rests on the runtime type of Value. A String gets LIKE; a number, a
                ' date, DBNull.Value or Nothing gets "=". A null value compared with "=" matches
                ' no rows in SQL.
                If TypeOf spParameter.Value Is String Then
                    ' For example, "@fldPalletStockNote" holding "%damaged%" yields
                    ' "[fldPalletStockNote] LIKE @fldPalletStockNote".
                    sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If

            Next

            ' As in the other filtered reads, no parameters means no WHERE and every row is
            ' returned.
            If sQueryBuilder.Count > 0 Then
                strSQL &= " WHERE " & Join(sQueryBuilder.ToArray, " AND ")
            End If

            Using scSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scSQL.Open()

                Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scSQL)

                    scmdSQLSelect.CommandTimeout = 30
                    scmdSQLSelect.Parameters.AddRange(aspParams)

                    Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)

                        dsProduct = New clsDsPalletStock
                        sdaSQL.Fill(dsProduct, "PalletStock")

                    End Using

                End Using

                scSQL.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetRecord: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return dsProduct

    End Function

    ''' <summary>
    ''' Returns the first row the server sends back from the unfiltered table, or Nothing if the
    ''' table is empty. Without an ORDER BY, which row comes first is not fixed. The caller's
    ''' connection may be open or closed: a DataAdapter opens a closed connection for the Fill and
    ''' closes it again, and leaves an open one open.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(scConnection As SqlClient.SqlConnection) As clsDrPalletStock

        Dim drProduct As clsDrPalletStock = Nothing

        Try

            Dim strSQL As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            ' The command uses the caller's connection and never closes or disposes it; that stays
            ' the caller's job.
            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)
                    Using dtProduct As New clsDtPalletStock

                        ' Fill maps the result columns into the typed table by name, so the SELECT
                        ' list and the table's columns must keep the same names.
                        sdaSQL.Fill(dtProduct)

                        ' An empty result leaves drProduct as Nothing, so callers must check for
                        ' Nothing before reading fields.
                        If dtProduct.Rows.Count > 0 Then
                            drProduct = dtProduct.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return drProduct

    End Function

    ''' <summary>
    ''' Builds an all-equality WHERE clause from the parameters, as the filtered GetRecord does,
    ''' then keeps only the first matching row. With no parameters it behaves like the unfiltered
    ''' GetDataRow.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPalletStock

        Dim drProduct As clsDrPalletStock = Nothing

        Try

            Dim strSQL As String
            Dim sQueryBuilder As New List(Of String)

            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Equality only here; string values are not switched to LIKE as they are in
                ' GetDataRowLike.
                sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)

            Next

            If sQueryBuilder.Count > 0 Then
                strSQL &= " WHERE " & Join(sQueryBuilder.ToArray, " AND ")
            End If

            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)
                    Using dtProduct As New clsDtPalletStock

                        sdaSQL.Fill(dtProduct)

                        ' When several rows match, all are loaded into the table but only the
                        ' first is returned; the rest are discarded along with the table.
                        If dtProduct.Rows.Count > 0 Then
                            drProduct = dtProduct.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return drProduct

    End Function

    ''' <summary>
    ''' A single-row version of the LIKE search: strings are matched with LIKE and other values with
    ''' "=", and the first matching row or Nothing is returned.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPalletStock

        Dim drProduct As clsDrPalletStock = Nothing

        Try

            Dim strSQL As String
            Dim sQueryBuilder As New List(Of String)

            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' The test runs on each parameter separately, so one call can mix LIKE tests on
                ' text columns with exact tests on numeric or date columns.
                If TypeOf spParameter.Value Is String Then
                    sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If

            Next

            If sQueryBuilder.Count > 0 Then
                strSQL &= " WHERE " & Join(sQueryBuilder.ToArray, " AND ")
            End If

            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)
                    Using dtProduct As New clsDtPalletStock

                        sdaSQL.Fill(dtProduct)

                        If dtProduct.Rows.Count > 0 Then
                            drProduct = dtProduct.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return drProduct

    End Function

    ''' <summary>
    ''' Looks up one row by the ID and timestamp pair on the caller's connection. It returns Nothing
    ''' when no row has both values.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(scConnection As SqlClient.SqlConnection, lngfldPalletStockID As Long, dtfldPalletStockDateTime As Date) As clsDrPalletStock

        Dim drProduct As clsDrPalletStock = Nothing

        Try

            ' The same WHERE text as the keyed GetRecord, so both methods find the same rows for
            ' the same arguments.
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scmdSQLSelect.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)
                    Using dtProduct As New clsDtPalletStock

                        sdaSQL.Fill(dtProduct)

                        If dtProduct.Rows.Count > 0 Then
                            drProduct = dtProduct.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

        Return drProduct

    End Function

    ''' <summary>
    ''' Loads the whole table through the caller's connection. With no rows it returns an empty
    ''' clsDtPalletStock, never Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(scConnection As SqlClient.SqlConnection) As clsDtPalletStock

        Try

            Dim strSQL As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            Dim dtProduct As clsDtPalletStock

            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)

                    dtProduct = New clsDtPalletStock
                    sdaSQL.Fill(dtProduct)

                End Using

            End Using

            ' The table is returned from inside the Try, so it only reaches callers once Fill has
            ' finished without error.
            Return dtProduct

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' strOrderBy is appended verbatim after ORDER BY rather than passed as a parameter. It must
    ''' therefore be valid ORDER BY text, for example "[fldPalletStockDateTime] DESC". An empty
    ''' string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDtPalletStock

        Try

            ' The value returned by OrderByTerm follows ORDER BY directly, so it must form a valid
            ' sort expression or the query fails when Fill runs.
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] ORDER BY " & OrderByTerm(strOrderBy)
            Dim dtProduct As clsDtPalletStock

            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)

                    dtProduct = New clsDtPalletStock
                    sdaSQL.Fill(dtProduct)

                End Using

            End Using

            Return dtProduct

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns every row that satisfies all the equality conditions built from the parameter names,
    ''' on the caller's connection. It returns an empty table when nothing matches.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPalletStock

        Try

            Dim strSQL As String
            Dim sQueryBuilder As New List(Of String)
            Dim dtProduct As clsDtPalletStock

            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' The conditions are ANDed, so each extra parameter can only narrow the result.
            If sQueryBuilder.Count > 0 Then
                strSQL &= " WHERE " & Join(sQueryBuilder.ToArray, " AND ")
            End If

            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)

                    dtProduct = New clsDtPalletStock
                    sdaSQL.Fill(dtProduct)

                End Using

            End Using

            Return dtProduct

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter with sorting. The ORDER BY text is added only after the WHERE
    ''' clause has been built.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPalletStock

        Try

            Dim strSQL As String
            Dim sQueryBuilder As New List(Of String)
            Dim dtProduct As clsDtPalletStock

            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next

            If sQueryBuilder.Count > 0 Then
                strSQL &= " WHERE " & Join(sQueryBuilder.ToArray, " AND ")
            End If

            ' SQL requires ORDER BY after WHERE, which is why this append comes after the filter
            ' block. Parameters are never used in the sort text.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)

                    dtProduct = New clsDtPalletStock
                    sdaSQL.Fill(dtProduct)

                End Using

            End Using

            Return dtProduct

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPalletStock

        Try

            Dim strSQL As String
            Dim sQueryBuilder As New List(Of String)
            Dim dtProduct As clsDtPalletStock

            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Only a String value turns into LIKE. A date or number passed in as text would
                ' still be compared with LIKE, against the column's converted value.
                If TypeOf spParameter.Value Is String Then
                    sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If

            Next

            If sQueryBuilder.Count > 0 Then
                strSQL &= " WHERE " & Join(sQueryBuilder.ToArray, " AND ")
            End If

            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)

                    dtProduct = New clsDtPalletStock
                    sdaSQL.Fill(dtProduct)

                End Using

            End Using

            Return dtProduct

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' The LIKE-filtered search with sorting added. It takes the same parameter rules as
    ''' GetDataTableLike and the same OrderByTerm sort text as the other sort overloads.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPalletStock

        Try

            Dim strSQL As String
            Dim sQueryBuilder As New List(Of String)
            Dim dtProduct As clsDtPalletStock

            strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

            For Each spParameter As SqlClient.SqlParameter In aspParams

                If Not spParameter.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Same per-parameter choice between LIKE for strings and "=" for everything else.
                If TypeOf spParameter.Value Is String Then
                    sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    sQueryBuilder.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If

            Next

            If sQueryBuilder.Count > 0 Then
                strSQL &= " WHERE " & Join(sQueryBuilder.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSQLSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSQLSelect.CommandTimeout = 30
                ' Parameters are attached after the SQL text is complete; their names must match
                ' the placeholders generated in the loop above.
                scmdSQLSelect.Parameters.AddRange(aspParams)

                Using sdaSQL As New SqlClient.SqlDataAdapter(scmdSQLSelect)

                    dtProduct = New clsDtPalletStock
                    sdaSQL.Fill(dtProduct)

                End Using

            End Using

            Return dtProduct

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The failure is wrapped in the same way as in every other read, with the original
            ' exception kept as InnerException.
            Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)

        End Try

    End Function

#End Region

End Class
