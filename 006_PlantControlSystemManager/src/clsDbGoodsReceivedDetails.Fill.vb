Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsReceivedDetails
#Region "Fill Functions"
#Region "Primary Key"
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal lngfldGoodsReceivedID As Int64, ByVal strfldProductCode As String)
        Try
            ' strOrderBy is appended verbatim after ORDER BY, so it must be a complete sort
            ' expression over this table's columns, e.g. "[fldGoodsReceivedUsedBy] DESC".
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)
            ' This overload opens and disposes its own connection, so it cannot take part in a
            ' caller's transaction. The overloads taking an SqlConnection and SqlTransaction are
            ' the ones for that.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                    ' Thirty seconds, the SqlCommand default, set explicitly so every overload
                    ' uses the same limit.
                    cmdToExecute.CommandTimeout = 30
                    ' The Int64 argument is sent as a bigint parameter.
                    cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    ' Both key parts must match. A strfldProductCode of Nothing leaves the
                    ' parameter without a value, which SqlClient reports as a missing parameter
                    ' rather than returning no rows.
                    cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using adpToFill As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' Fill adds rows to the "GoodsReceivedDetails" table of the dataset and
                        ' creates that table on first use. Calling twice on the same dataset
                        ' accumulates rows rather than replacing them, unless the table has a
                        ' primary key, in which case matching rows are refreshed.
                        adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so the wrap below does not disguise it as a
            ' data error.
            Throw
        Catch ex As Exception
            ' Every other failure comes back as an ApplicationException, with the original
            ' exception kept as InnerException for diagnosis.
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
#End Region
#Region "PCS Boilerplate Fill Overloads"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a dataset with records from the [GoodsReceivedDetails] table.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill.</param>
    ''' <param name="scConnection">SqlConnection to run the fill command on.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Returns the whole table, unfiltered and unsorted, on a connection the caller owns.
        Try

            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Fill opens scConnection if it is closed and closes it again afterwards. An
                    ' already open connection is left open, so the caller keeps ownership of it.
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the whole table sorted by strOrderBy, which follows the same rules as in the key
    ''' overload: inserted as-is, and an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try

            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] ORDER BY " & OrderByTerm(strOrderBy)

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Filters by equality on every parameter supplied. Each name must start with "@" and otherwise
    ''' match a column name exactly.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            '---------------------------------------------------------------------
            ' Declare local variables.
            '---------------------------------------------------------------------
            Dim strSQL As String
            Dim asWhereClauses As New System.Collections.Generic.List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '---------------------------------------------------------------------
            ' Add the WHERE Clause and associated parameters if provided.
            '---------------------------------------------------------------------
            For Each spParam In aspParams
                ' The exception is raised inside the Try, so callers receive it wrapped in the
                ' "Error retrieving data" ApplicationException below, with this message as the
                ' inner one.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter name doubles as its column name. For example,
                ' "@fldGoodsReceivedBatchNo" becomes "[fldGoodsReceivedBatchNo] =
                ' @fldGoodsReceivedBatchNo", so a name that is not a column of the table fails on
                ' the server. Trim removes every leading and trailing "@", not just the first one.
                asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If asWhereClauses.Count > 0 Then
                ' Clauses are only ever joined with AND. Two parameters give " WHERE
                ' [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] =
                ' @fldProductCode". An empty ParamArray adds no WHERE at all, so every row of the
                ' table is returned.
                strSQL &= " WHERE " & Join(asWhereClauses.ToArray, " AND ")
            End If

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects, and disposing the
                ' command does not remove them from its collection. Pass fresh instances on each
                ' call, because ADO.NET throws when a parameter is already held by another
                ' collection.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same equality filter as the ParamArray Fill, then sorts by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            '---------------------------------------------------------------------
            ' Declare local variables.
            '---------------------------------------------------------------------
            Dim strSQL As String
            Dim asWhereClauses As New System.Collections.Generic.List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '---------------------------------------------------------------------
            ' Add the WHERE Clause and associated parameters if provided.
            '---------------------------------------------------------------------
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If asWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereClauses.ToArray, " AND ")
            End If
            ' ORDER BY must come after the WHERE text. Appending it before the loop would place
            ' WHERE after ORDER BY and break the statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fill function allowing searches using the LIKE operator against fields with string data types.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters for search/filter criteria.</param>
    ''' <remarks>
    ''' Search values for string data types can include the wildcard character (%).
    ''' If any other types (DateTime, numeric) include the wildcard characters 
    ''' they will be treated as literals.
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Behaves like the ParamArray Fill, except that String values are matched with LIKE
        ' instead of "=".
        Try
            '---------------------------------------------------------------------
            ' Declare local variables.
            '---------------------------------------------------------------------
            Dim strSQL As String
            Dim asWhereClauses As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '---------------------------------------------------------------------
            ' Add the WHERE Clause and associated parameters if provided.
            '---------------------------------------------------------------------
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values held as a String get LIKE, so "%" and "_" act as wildcards and
                ' "[...]" as a character set. For example, "AB%" matches every value starting with
                ' AB, and an underscore inside a value matches any single character. Dates,
                ' numbers, Nothing and DBNull all fall to the equality branch.
                If TypeOf spParam.Value Is String Then
                    asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    ' A Value of Nothing is sent as a parameter that was not supplied, so the
                    ' query fails. DBNull.Value gives "= NULL", which matches no row while
                    ' ANSI_NULLS is on, the SQL Server default.
                    asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereClauses.ToArray, " AND ")
            End If

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the LIKE filter of FillLike and then sorts by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            '---------------------------------------------------------------------
            ' Declare local variables.
            '---------------------------------------------------------------------
            Dim strSQL As String
            Dim asWhereClauses As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '---------------------------------------------------------------------
            ' Add the WHERE Clause and associated parameters if provided.
            '---------------------------------------------------------------------
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereClauses.ToArray, " AND ")
            End If
            ' Appended after the WHERE text for the same ordering reason as in FillSort.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Populate a DataSet with records for the specified Goods Received Entry ID(s).
    ''' </summary>
    ''' <param name="dsDataSet">A valid instance of DataSet, created by user of the method.</param>
    ''' <param name="scConnection">A valid and open instance of SqlConnection.</param>
    ''' <param name="lngfldGoodsReceivedID">Primary key value: [fldGoodsReceivedID]</param>
    ''' <param name="strfldProductCode">Primary key value: [fldProductCode]</param>
    ''' <remarks>
    ''' If a record cannot be found for the specified key value(s) the DataSet will be empty and no error will be raised.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldGoodsReceivedID As Int64, ByVal strfldProductCode As String)
        ' Looks up by both key parts on the caller's connection. No matching row adds nothing to
        ' the dataset and raises no error.
        Try
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using adpToFill As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Populate a DataSet with records for the specified Goods Received Entry ID(s).
    ''' Returned record(s) are sorted according to the supplied sort order.
    ''' </summary>
    ''' <param name="dsDataSet">A valid instance of DataSet, created by user of the method.</param>
    ''' <param name="strOrderBy">A string defining the sort order of the returned records.</param>
    ''' <param name="scConnection">A valid and open instance of SqlConnection.</param>
    ''' <param name="lngfldGoodsReceivedID">Primary key value: [fldGoodsReceivedID]</param>
    ''' <param name="strfldProductCode">Primary key value: [fldProductCode]</param>
    ''' <remarks>
    ''' If a record cannot be found for the specified key value(s) the DataSet will be empty and no error will be raised.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldGoodsReceivedID As Int64, ByVal strfldProductCode As String)
        Try
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using adpToFill As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Populate a DataSet with records from the [GoodsReceivedDetails] table.
    ''' </summary>
    ''' <param name="dsDataSet">A valid instance of DataSet, created by the user of the method.</param>
    ''' <param name="scConnection">A valid and open instance of SqlConnection.</param>
    ''' <param name="stTransaction">An SqlTransaction instance for the CRUD operation.</param>
    ''' <remarks>
    ''' If a record cannot be found for the specified key value(s) the DataSet will be empty and no error will be raised.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' The command is built with stTransaction because SqlClient refuses to run a command on a
        ' connection holding a pending local transaction unless the command is enlisted in it.
        ' stTransaction must belong to scConnection, which is then necessarily open.
        Try
            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a dataset with records from the [GoodsReceivedDetails] table.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill.</param>
    ''' <param name="strOrderBy">Order By string to determine record sorting.</param>
    ''' <param name="scConnection">SqlConnection to run the fill command on.</param>
    ''' <param name="stTransaction">Sql Transaction to run the fill command on.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Sorted whole-table read inside the caller's transaction. The same rules for
        ' stTransaction and strOrderBy apply.
        Try
            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] ORDER BY " & OrderByTerm(strOrderBy)

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Equality filter run inside the caller's transaction, so rows it has inserted or changed but
    ''' not yet committed are visible here.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            '---------------------------------------------------------------------
            ' Declare local variables.
            '---------------------------------------------------------------------
            Dim strSQL As String
            Dim asWhereClauses As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '---------------------------------------------------------------------
            ' Add the WHERE Clause and associated parameters if provided.
            '---------------------------------------------------------------------
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If asWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereClauses.ToArray, " AND ")
            End If

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The caller's parameters join this command's collection, so pass fresh
                ' SqlParameter instances per call here too.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Equality filter and sort inside the caller's transaction. ORDER BY is appended only after
    ''' the WHERE text is complete.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            '---------------------------------------------------------------------
            ' Declare local variables.
            '---------------------------------------------------------------------
            Dim strSQL As String
            Dim asWhereClauses As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '---------------------------------------------------------------------
            ' Add the WHERE Clause and associated parameters if provided.
            '---------------------------------------------------------------------
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If asWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereClauses.ToArray, " AND ")
            End If
            ' Placed after the WHERE clause for the same reason as in the non-transaction
            ' FillSort.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fill function allowing searches using the LIKE operator against fields with string data types.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters for search/filter criteria.</param>
    ''' <remarks>
    ''' Search values for string data types can include the wildcard character (%).
    ''' If any other types (DateTime, numeric) include the wildcard characters 
    ''' they will be treated as literals.
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE filter run inside the caller's transaction. Only String values get wildcard
        ' matching; Nothing and DBNull behave as in FillLike.
        Try
            '---------------------------------------------------------------------
            ' Declare local variables.
            '---------------------------------------------------------------------
            Dim strSQL As String
            Dim asWhereClauses As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlParameter

            '---------------------------------------------------------------------
            ' Add the SQL Select clauses.
            '---------------------------------------------------------------------
            strSQL = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '---------------------------------------------------------------------
            ' Add the WHERE Clause and associated parameters if provided.
            '---------------------------------------------------------------------
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereClauses.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhereClauses.ToArray, " AND ")
            End If

            '---------------------------------------------------------------------
            ' Execute the Fill command.
            '---------------------------------------------------------------------
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    adpToFill.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using 'adpToFill
            End Using 'cmdToExecute
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
#End Region
#End Region

End Class
