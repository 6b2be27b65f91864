' Loads rows from the ProductBarcodes table into a caller's DataSet, always into a DataTable named
' "ProductBarcodes" with the same four columns. The overloads vary in three ways. They either open
' their own connection or use the caller's connection, with or without a transaction. They filter
' by nothing, by the fldProductCode/fldProductAltBarcodes pair, or by a WHERE clause built from
' caller SqlParameter names, where the FillLike variants use LIKE for string values. The Sort
' variants append an ORDER BY term produced by ValidatedOrderBy. Every overload rethrows
' ThreadAbortException as is and wraps any other failure in an ApplicationException that keeps the
' original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductBarcodes

    ''' <summary>
    ''' Prefix joined with each method's name into its local strPROCEDURE constant; the exception
    ''' messages below spell out the class and method text directly rather than using it.
    ''' </summary>
    Private Const gstrMODULE As String = "clsDbProductBarcodes."

#Region "Filling The Dataset"

    ''' <summary>
    ''' Opens and disposes its own connection, so the caller needs no connection state. Only rows
    ''' matching both the product code and the numeric barcode value are added.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        ' Naming the four columns explicitly fixes the DataTable's columns and their order,
        ' whatever else the table holds.
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

        Try
            ' The Using block disposes the connection even when Fill throws, so a failed query
            ' does not leave it open.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSELECT, scnConnection)
                    ' After 30 seconds the query is abandoned with a SqlException, which the
                    ' general catch below wraps like any other failure.
                    cmdSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value: a String becomes
                    ' nvarchar and a Long becomes bigint. A Nothing product code leaves the
                    ' parameter without a value, so execution fails and reaches the caller as the
                    ' wrapped ApplicationException.
                    cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    cmdSelect.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        ' Fill appends to the "ProductBarcodes" table, creating it if the DataSet
                        ' lacks one. Calling twice with the same DataSet accumulates rows, unless
                        ' the table has a primary key, in which case matching rows are refreshed
                        ' instead of duplicated.
                        daAdapter.Fill(dsDataSet, "ProductBarcodes")
                    End Using
                End Using
                ' Reached only on success; when an exception occurs, disposal at End Using closes
                ' the connection instead.
                scnConnection.Close()
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message names the table and carries the original text, while InnerException
            ' keeps the SqlException with its number and server details for the caller to inspect.
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Same key lookup and self-managed connection as the first overload, with the rows returned in
    ''' the caller's sort order.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                               ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long)
        Const strPROCEDURE As String = gstrMODULE & "Fill"

        Try
            ' ORDER BY cannot take a SQL parameter, so the sort text is concatenated only after
            ' ValidatedOrderBy accepts it. It is built inside the Try, so a rejected expression
            ' such as "fldProductCode; x" reaches the caller wrapped, with the prefix
            ' "clsDbProductBarcodes.Fill: Error retrieving data..." ahead of "Invalid sort
            ' expression".
            Dim strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes ORDER BY " & ValidatedOrderBy(strOrderBy)
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSELECT, scnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    cmdSelect.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "ProductBarcodes")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection and neither opens nor closes it; the adapter opens a closed
    ''' connection for the query and closes it again, but leaves an already open one open. With no
    ''' WHERE clause, every row of the table is loaded.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

        Try
            ' Disposing the command and adapter does not dispose scConnection, which stays owned
            ' by the caller.
            Using cmdSelect As New SqlCommand(strSELECT, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Whole table on the caller's connection, sorted by the validated expression appended directly
    ''' after the constant "ORDER BY ".
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] ORDER BY "

        Try
            ' Validation runs while the command is being constructed inside the Try, so an invalid
            ' sort expression arrives wrapped in the same ApplicationException as a database
            ' error.
            Using cmdSelect As New SqlCommand(strSELECT & ValidatedOrderBy(strOrderBy), scConnection)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Builds its filter from the parameters themselves: each parameter name, without its '@', must
    ''' be a column of ProductBarcodes, and every condition must hold.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
        Dim liConditions As New List(Of String)
        Dim strSELECTSQL As String
        Dim spParam As SqlParameter

        Try
            ' Put together the statement and the condition
            strSELECTSQL = strSELECT
            ' For example, parameters @fldProductCode and @fldProductAltSupplier produce
            ' "[fldProductCode] = @fldProductCode AND [fldProductAltSupplier] =
            ' @fldProductAltSupplier".
            For Each spParam In aspParams
                ' A name without the leading '@' would produce SQL text that does not match the
                ' parameter, so it is rejected. The throw sits inside the Try, so the caller
                ' receives it nested in the general ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, and the brackets let a column
                    ' name that is a reserved word still parse.
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An empty ParamArray adds no WHERE clause, so the whole table is loaded, just as with
            ' the two-argument overload.
            If liConditions.Count > 0 Then
                strSELECTSQL &= " WHERE " & Join(liConditions.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSELECTSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, so the names in the
                ' generated SQL match them by construction, and their types, sizes and values are
                ' used exactly as the caller set them.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Same parameter-derived filter as the previous overload, plus a validated sort.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
        Dim liConditions As New List(Of String)
        Dim strSELECTSQL As String
        Dim spParam As SqlParameter

        Try
            ' Put together the statement and the condition
            strSELECTSQL = strSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSELECTSQL &= " WHERE " & Join(liConditions.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in T-SQL, so the sort is appended only after the
            ' condition list is joined; with no parameters the statement becomes "... FROM
            ' [ProductBarcodes] ORDER BY " followed by the term.
            strSELECTSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSELECTSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Like the parameter-filtered Fill, except that string-valued parameters are matched with
    ''' LIKE, so wildcards in the value take effect.
    ''' </summary>
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Const strPROCEDURE As String = gstrMODULE & "FillLike"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
        Dim liConditions As New List(Of String)
        Dim strSELECTSQL As String
        Dim spParam As SqlParameter

        Try
            ' Put together the statement and the condition
            strSELECTSQL = strSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' A string without '%', '_' or '[' behaves like equality under LIKE, so
                    ' callers must add wildcards themselves to get partial matches.
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSELECTSQL &= " WHERE " & Join(liConditions.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSELECTSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message text says Fill for this overload too, so the inner exception is what
            ' distinguishes the failure.
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Pattern filter as in FillLike, followed by the validated ORDER BY term.
    ''' </summary>
    Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Const strPROCEDURE As String = gstrMODULE & "FillLike"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
        Dim liConditions As New List(Of String)
        Dim strSELECTSQL As String
        Dim spParam As SqlParameter

        Try
            ' Put together the statement and the condition
            strSELECTSQL = strSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSELECTSQL &= " WHERE " & Join(liConditions.ToArray, " AND ")
            End If
            ' Appended after the LIKE/equality conditions, so a pattern search can still be
            ' returned in a fixed order.
            strSELECTSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSELECTSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Key lookup on the caller's connection; the connection's open or closed state is unchanged
    ''' afterwards, as in the other caller-connection overloads.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

        Try
            Using cmdSelect As New SqlCommand(strSELECT, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Same type inference as the self-connecting overload: nvarchar for the code and
                ' bigint for the barcode value.
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmdSelect.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Key lookup with sort on the caller's connection; the statement is assembled inside the Try,
    ''' so sort validation errors are wrapped.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long)
        Const strPROCEDURE As String = gstrMODULE & "Fill"

        Try
            Dim strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes ORDER BY " & ValidatedOrderBy(strOrderBy)
            Using cmdSelect As New SqlCommand(strSELECT, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmdSelect.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' For callers inside a transaction. SqlClient throws InvalidOperationException when a command
    ''' runs on a connection with a pending local transaction without being given that transaction,
    ''' so it is passed to the command. The caller's uncommitted changes are visible to this read.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

        Try
            ' The transaction must belong to scConnection, and that connection must already be
            ' open for the transaction to exist.
            Using cmdSelect As New SqlCommand(strSELECT, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Whole table, sorted, enlisted in the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] ORDER BY "

        Try
            ' The validated term is concatenated to the constant ending in "ORDER BY ", so the
            ' expression must be non-empty for the statement to parse unless OrderByTerm supplies
            ' text.
            Using cmdSelect As New SqlCommand(strSELECT & ValidatedOrderBy(strOrderBy), scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
        Dim liConditions As New List(Of String)
        Dim strSELECTSQL As String
        Dim spParam As SqlParameter

        Try
            ' Put together the statement and the condition
            strSELECTSQL = strSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSELECTSQL &= " WHERE " & Join(liConditions.ToArray, " AND ")
            End If

            ' Passing stTransaction is what allows this query to run while the transaction is
            ' pending on the same connection.
            Using cmdSelect As New SqlCommand(strSELECTSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional variant of the parameter filter with a sort; the clause order is SELECT,
    ''' WHERE, then ORDER BY.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
        Dim liConditions As New List(Of String)
        Dim strSELECTSQL As String
        Dim spParam As SqlParameter

        Try
            ' Put together the statement and the condition
            strSELECTSQL = strSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSELECTSQL &= " WHERE " & Join(liConditions.ToArray, " AND ")
            End If
            ' Validation happens after the parameter loop, so a bad parameter name is reported
            ' before a bad sort expression.
            strSELECTSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSELECTSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional version of FillLike, with LIKE for string values and "=" for the rest.
    ''' </summary>
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Const strPROCEDURE As String = gstrMODULE & "FillLike"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
        Dim liConditions As New List(Of String)
        Dim strSELECTSQL As String
        Dim spParam As SqlParameter

        Try
            ' Put together the statement and the condition
            strSELECTSQL = strSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSELECTSQL &= " WHERE " & Join(liConditions.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSELECTSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional pattern search with a validated sort.
    ''' </summary>
    Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter)
        Const strPROCEDURE As String = gstrMODULE & "FillLike"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
        Dim liConditions As New List(Of String)
        Dim strSELECTSQL As String
        Dim spParam As SqlParameter

        Try
            ' Put together the statement and the condition
            strSELECTSQL = strSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSELECTSQL &= " WHERE " & Join(liConditions.ToArray, " AND ")
            End If
            ' Sorting is applied after filtering, in the caller's transaction.
            strSELECTSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSELECTSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Key lookup within the caller's transaction, so a row the caller has just inserted under this
    ''' transaction is found before commit.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long)
        Const strPROCEDURE As String = gstrMODULE & "Fill"
        Const strSELECT As String = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

        Try
            Using cmdSelect As New SqlCommand(strSELECT, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmdSelect.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "ProductBarcodes")
                End Using
            End Using
        Catch odbEX As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.Fill: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

    ' Accepts only column names, brackets, commas, dots and sort keywords in a sort expression
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows only a comma-separated list of column names, each optionally followed
        ' by ASC or DESC, so "[fldProductAltSupplier] DESC, fldProductCode" passes, while anything
        ' with a quote, semicolon, parenthesis, hyphen or further word is rejected.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Raised before the text is concatenated into SQL, so a rejected expression never
            ' reaches the server. Every caller invokes this inside its Try and wraps the
            ' exception.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' Nothing or an empty expression gives a term that leaves the rows unsorted.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
