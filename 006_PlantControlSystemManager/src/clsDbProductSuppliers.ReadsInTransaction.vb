' Reads rows of the ProductSuppliers table through a connection and transaction that the caller
' supplies, and returns them as a clsDtProductSuppliers table or a clsDsProductSuppliers set. Each
' function builds a SELECT of the same six columns. A WHERE clause comes from parameter names,
' using equality or, in the Like variants, LIKE for string values, or from a single ID. The Sort
' variants then append a checked ORDER BY, and SqlDataAdapter.Fill loads the rows. No state is
' kept between calls, and the caller owns the connection and transaction. Failures other than
' thread aborts are rethrown as ApplicationException wrapping the original.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductSuppliers
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            ' aList gathers one condition per parameter. They are joined with AND below, so a row
            ' is returned only when every condition holds.
            Dim aList As List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            '************************************************************************************************************************************
            '* Constuct SQL and WHERE
            '************************************************************************************************************************************
            aList = New List(Of String)
            ' These six columns are the ones the returned table receives. Every function in this
            ' file repeats its own copy of this column list, so a column change has to be made in
            ' each of them.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            ' The parameters are visited in the order the caller passed them, and the conditions
            ' follow that order. The order has no effect on which rows match.
            For Each spParam In aspParams
                ' The check runs before anything reaches the server. It is inside the Try, so the
                ' caller receives this ApplicationException wrapped by the Catch below, with this
                ' message kept as the InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, and the result is bracketed as the
                ' column name. The untrimmed name stays as the placeholder, so "@fldProductCode"
                ' gives "[fldProductCode] = @fldProductCode". With Option Strict Off, the
                ' one-character string "@" converts to the Char the array needs.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next spParam
            ' An empty ParamArray leaves the list empty and adds no WHERE, so the query returns
            ' the whole table instead of failing.
            If aList.Count > 0 Then
                ' Joining two conditions gives, for example, " WHERE [fldProductCode] =
                ' @fldProductCode AND [fldSupplierCode] = @fldSupplierCode". The values themselves
                ' travel as parameters and never become part of the text.
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' If execution exceeds 30 seconds, a SqlException is raised, and the Catch at the
                ' end wraps it.
                cmdData.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, not copies, and each
                ' placeholder in the WHERE text binds to the parameter with the same name. A
                ' SqlParameter that already belongs to another command's collection cannot be
                ' added and raises ArgumentException here.
                cmdData.Parameters.AddRange(aspParams)
                '************************************************************************************************************************************
                '* Create data adapter and fill data table
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' The function name serves as the return variable. A new empty table is
                    ' created, and Fill adds one row for each row returned. If Fill throws, the
                    ' Catch raises an exception instead, so the caller never receives a partly
                    ' filled table.
                    GetDataTable = New clsDtProductSuppliers
                    ' Fill runs the command and loads the rows. When a transaction is given, the
                    ' connection must already be open and must be the one the transaction belongs
                    ' to. Otherwise the command raises InvalidOperationException, which is wrapped
                    ' like any other error.
                    daData.Fill(GetDataTable)
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general Catch below does not turn it
            ' into an ApplicationException.
            Throw
        Catch excError As Exception
            ' Any other failure surfaces as an ApplicationException whose message names the method
            ' and the table and includes the original message. This covers the '@' check above,
            ' SQL errors, timeouts and connection problems, and the original exception stays
            ' available as the InnerException.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Filters exactly as the parameter overload of GetDataTable does, then appends a sort that the
    ''' caller supplies. Unlike the filter values, the ORDER BY text cannot be sent as a SQL
    ''' parameter, so it is matched against SortListOrBlankPattern before it is concatenated into
    ''' the statement.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            Dim aList As List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            '************************************************************************************************************************************
            '* Constuct SQL and WHERE
            '************************************************************************************************************************************
            aList = New List(Of String)
            ' Same fixed column list as the other functions, so the table returned by the sorted
            ' and unsorted variants has the same shape.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            ' Each parameter becomes a "[column] = @column" condition, as in GetDataTable. Names
            ' without a leading '@' are rejected before any SQL runs.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next spParam
            ' With no parameters the WHERE is left out, and the sorted query covers the whole
            ' table.
            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The pattern allows only column names, each with an optional ASC or DESC. For
            ' example, "[fldProductCode] DESC, ProductSuppliersOrder" passes, but text
            ' containing a quote, semicolon, dash or parenthesis is rejected before it reaches
            ' the SQL.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The ORDER BY is appended only after the WHERE is complete, because SQL requires the
            ' clauses in that order. OrderByTerm supplies the text after the keyword. A strOrderBy
            ' of Nothing skips the pattern check above and is passed to OrderByTerm as it is.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the unsorted read.
                cmdData.CommandTimeout = 30
                ' The placeholders in the WHERE text bind to these parameters by name. The sort
                ' text has no placeholders.
                cmdData.Parameters.AddRange(aspParams)
                '************************************************************************************************************************************
                '* Create data adapter and fill data table
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new table is created for each call and filled in the sorted order the
                    ' server returns.
                    GetDataTableSort = New clsDtProductSuppliers
                    ' Rows are added in the order the result set delivers them, which is how the
                    ' ORDER BY shows up in the table.
                    daData.Fill(GetDataTableSort)
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in the other functions.
            Throw
        Catch excError As Exception
            ' Invalid sort text, a missing '@' and SQL errors all reach the caller through this
            ' wrapper, with the original exception as the InnerException.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            Dim aList As List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            '************************************************************************************************************************************
            '* Constuct SQL and WHERE
            '************************************************************************************************************************************
            aList = New List(Of String)
            ' Same six columns, so a Like read returns the same table shape as an exact read.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            For Each spParam In aspParams
                ' The '@' check comes before the type test, so a badly named parameter is rejected
                ' whatever its value.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The branch depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A parameter declared as NVarChar but holding DBNull.Value or Nothing
                ' is not a String, so it takes the equality branch.
                If TypeOf spParam.Value Is String Then
                    ' A string value produces "[fldProductCode] LIKE @fldProductCode", and the
                    ' server applies the %, _ and [] wildcards found in that value.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Guids, numbers, Booleans and other non-string values keep exact equality,
                    ' because LIKE would compare them as text.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With no parameters, no WHERE is added and every row is returned.
            If aList.Count > 0 Then
                ' Mixed conditions are still combined with AND. For example, a LIKE on the product
                ' code and an equality on the active flag must both hold for a row to be returned.
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' The string values are sent as parameters, so the wildcard characters are
                ' interpreted by LIKE on the server and are never spliced into the SQL text.
                cmdData.Parameters.AddRange(aspParams)
                '************************************************************************************************************************************
                '* Create data adapter and fill data table
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A fresh table is created for each call, and its rows appear in whatever
                    ' order the server returns.
                    GetDataTableLike = New clsDtProductSuppliers
                    ' Fill loads every row that satisfies all of the LIKE and equality conditions.
                    daData.Fill(GetDataTableLike)
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are.
            Throw
        Catch excError As Exception
            ' Every other failure, including the '@' check, is wrapped with the original exception
            ' kept as the InnerException.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Combines the string-LIKE filter of GetDataTableLike with the checked sort of
    ''' GetDataTableSort. Matching is decided entirely by the WHERE, and the ORDER BY only arranges
    ''' the matching rows.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            Dim aList As List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            '************************************************************************************************************************************
            '* Constuct SQL and WHERE
            '************************************************************************************************************************************
            aList = New List(Of String)
            ' Same six columns as the unsorted Like read.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetDataTableLike, only values whose runtime type is String use LIKE.
                If TypeOf spParam.Value Is String Then
                    ' For a string value, the condition is "[column] LIKE @column", and any
                    ' wildcards come from the value.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values are compared for equality.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With no parameters, there is no WHERE, and the sort then applies to the whole table.
            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Only column names, each with an optional ASC or DESC, are allowed in the sort text.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The ORDER BY goes after the WHERE, and its text comes from OrderByTerm once the
            ' pattern check above has passed.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' Only the WHERE placeholders bind to these parameters.
                cmdData.Parameters.AddRange(aspParams)
                '************************************************************************************************************************************
                '* Create data adapter and fill data table
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new table is created for the sorted matches.
                    GetDataTableLikeSort = New clsDtProductSuppliers
                    ' Rows are added in the sorted order delivered by the server.
                    daData.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' Wrapped failures include an ORDER BY text that the pattern rejects.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Reads the rows whose ProductSuppliersID equals the given Guid, using fixed SQL text into
    ''' which no caller text is inserted. If no row has that ID, the returned table is empty rather
    ''' than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProductSuppliersID As System.Guid) As clsDtProductSuppliers
        Try
            Dim strSQL As String

            '************************************************************************************************************************************
            '* Create SQL
            '************************************************************************************************************************************
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID"

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Guid, so the value is sent as a
                ' uniqueidentifier that matches the ID column.
                cmdData.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                '************************************************************************************************************************************
                '* Create data adapter and fill data table
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new table is created and receives the matching rows, if any.
                    GetDataTable = New clsDtProductSuppliers
                    ' After Fill, the caller can check Rows.Count to tell whether the ID was
                    ' found.
                    daData.Fill(GetDataTable)
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch excError As Exception
            ' SQL and connection errors for the ID lookup are wrapped here.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' The ID lookup of GetDataTable with a sort added. The sort text is checked before the SQL
    ''' string is even built, so an invalid sort throws before any command exists or any call
    ''' reaches the server.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProductSuppliersID As System.Guid) As clsDtProductSuppliers
        Try
            Dim strSQL As String

            '************************************************************************************************************************************
            '* Create SQL
            '************************************************************************************************************************************
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The ORDER BY follows the fixed WHERE on the ID and is completed by OrderByTerm with
            ' the caller's sort text.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID" & " ORDER BY " & OrderByTerm(strOrderBy)

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' The only parameter is the ID, so the sort text is never sent as a parameter.
                cmdData.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                '************************************************************************************************************************************
                '* Create data adapter and fill data table
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new table is created for the sorted result.
                    GetDataTableSort = New clsDtProductSuppliers
                    ' Fill loads the rows matching the ID in the requested order.
                    daData.Fill(GetDataTableSort)
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' Wrapped failures include a rejected sort text.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole ProductSuppliers table, with no filter and no sort, inside a
    ''' clsDsProductSuppliers set rather than as a single table. No parameters are involved, so no
    ''' caller text enters the SQL.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductSuppliers
        Try
            Dim strSQL As String

            '************************************************************************************************************************************
            '* Create SQL
            '************************************************************************************************************************************
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit. On a large table, reading everything is the read most
                ' likely to exceed it.
                cmdData.CommandTimeout = 30
                '************************************************************************************************************************************
                '* Create data adapter and fill data set
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new set is created and receives the table below.
                    GetDataSet = New clsDsProductSuppliers
                    ' The name "ProductSuppliers" tells Fill which table of the set receives the
                    ' rows. If the set has no table by that name, Fill creates one. Callers then
                    ' read the rows through that table name.
                    daData.Fill(GetDataSet, "ProductSuppliers")
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' Failures for the data-set reads are reported with the GetDataSet prefix.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole table inside a set, ordered by the checked sort text. Nothing else in the
    ''' SQL varies from call to call.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductSuppliers
        Try
            Dim strSQL As String

            '************************************************************************************************************************************
            '* Create SQL
            '************************************************************************************************************************************
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' Without a WHERE, the ORDER BY follows the table name directly, for example "...FROM
            ' [ProductSuppliers] ORDER BY " followed by OrderByTerm's text.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]" & " ORDER BY " & OrderByTerm(strOrderBy)

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                '************************************************************************************************************************************
                '* Create data adapter and fill data set
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new set is created for the sorted rows.
                    GetDataSetSort = New clsDsProductSuppliers
                    ' The rows go into the set's "ProductSuppliers" table in sorted order.
                    daData.Fill(GetDataSetSort, "ProductSuppliers")
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' A rejected sort text also reaches the caller through this wrapper.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Set-returning counterpart of the parameter overload of GetDataTable. It uses the same
    ''' equality WHERE built from parameter names and returns the whole table when no parameters are
    ''' given.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim aList As List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            '************************************************************************************************************************************
            '* Constuct SQL and WHERE
            '************************************************************************************************************************************
            aList = New List(Of String)
            ' Same six columns as the table-returning reads.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            For Each spParam In aspParams
                ' The '@' check runs before any condition is added.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each parameter becomes an exact "[column] = @column" match, with no LIKE in this
                ' variant.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next spParam
            ' An empty ParamArray means no WHERE is added.
            If aList.Count > 0 Then
                ' The conditions are joined with AND, so every one of them must hold for a row to
                ' be returned.
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' The caller's parameters are attached and bound to the placeholders by name.
                cmdData.Parameters.AddRange(aspParams)
                '************************************************************************************************************************************
                '* Create data adapter and fill data set
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new set is created for the results.
                    GetDataSet = New clsDsProductSuppliers
                    ' The matching rows go into the set's "ProductSuppliers" table.
                    daData.Fill(GetDataSet, "ProductSuppliers")
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' Failures are wrapped, keeping the original exception as the InnerException.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Set-returning form of GetDataTableSort. It applies an equality filter on the parameter
    ''' names, then the checked sort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim aList As List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            '************************************************************************************************************************************
            '* Constuct SQL and WHERE
            '************************************************************************************************************************************
            aList = New List(Of String)
            ' Same six columns as the other reads.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            ' Each parameter name without its '@' becomes the column it filters, as in the other
            ' equality reads.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The condition produced is "[column] = @column" for each parameter.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next spParam
            ' With no parameters, the sort applies to the whole table.
            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Only column names, each with an optional ASC or DESC, are allowed in the sort text.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The ORDER BY is placed after the complete WHERE.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' Only the WHERE placeholders bind to these parameters.
                cmdData.Parameters.AddRange(aspParams)
                '************************************************************************************************************************************
                '* Create data adapter and fill data set
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new set is created for the sorted matches.
                    GetDataSetSort = New clsDsProductSuppliers
                    ' The sorted rows go into the set's "ProductSuppliers" table.
                    daData.Fill(GetDataSetSort, "ProductSuppliers")
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' A rejected sort or a missing '@' is reported through this wrapper.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Set-returning form of GetDataTableLike. String values match with LIKE and other values with
    ''' equality, so a value such as "%12" matches codes ending in 12.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim aList As List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            '************************************************************************************************************************************
            '* Constuct SQL and WHERE
            '************************************************************************************************************************************
            aList = New List(Of String)
            ' Same six columns as the other reads.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            For Each spParam In aspParams
                ' A name without '@' is rejected before its value is examined.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The branch depends on the runtime type of Value, so DBNull.Value or Nothing
                ' takes the equality branch.
                If TypeOf spParam.Value Is String Then
                    ' A string value produces a LIKE condition that uses the value's own
                    ' wildcards.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any non-string value is compared for equality.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' No parameters means no WHERE.
            If aList.Count > 0 Then
                ' All conditions are joined with AND.
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' The parameters are bound by name, and their string values reach LIKE as data.
                cmdData.Parameters.AddRange(aspParams)
                '************************************************************************************************************************************
                '* Create data adapter and fill data set
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new set is created for the results.
                    GetDataSetLike = New clsDsProductSuppliers
                    ' The matches go into the set's "ProductSuppliers" table.
                    daData.Fill(GetDataSetLike, "ProductSuppliers")
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' Every other failure is wrapped with the original exception kept.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Set-returning form of GetDataTableLikeSort. It applies the string-LIKE filter, then the
    ''' checked sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim aList As List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            '************************************************************************************************************************************
            '* Constuct SQL and WHERE
            '************************************************************************************************************************************
            aList = New List(Of String)
            ' Same six columns as the other reads.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            For Each spParam In aspParams
                ' The '@' check runs first, as in every parameter-based read.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings use LIKE and all other runtime types use equality.
                If TypeOf spParam.Value Is String Then
                    ' For a string value, the condition is "[column] LIKE @column".
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' For a non-string value, the condition is "[column] = @column".
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With no parameters, the sort covers the whole table.
            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Only column names, each with an optional ASC or DESC, are allowed in the sort text.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The sort text follows the WHERE.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' The parameters are bound to the WHERE placeholders by name.
                cmdData.Parameters.AddRange(aspParams)
                '************************************************************************************************************************************
                '* Create data adapter and fill data set
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new set is created for the sorted matches.
                    GetDataSetLikeSort = New clsDsProductSuppliers
                    ' The rows go into the "ProductSuppliers" table of the set in sorted order.
                    daData.Fill(GetDataSetLikeSort, "ProductSuppliers")
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' A rejected sort text or a missing '@' reaches the caller wrapped.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' ID lookup that returns a set instead of a table. Its SQL is fixed, and the set's
    ''' ProductSuppliers table is empty when no row has the given ID.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProductSuppliersID As System.Guid) As clsDsProductSuppliers
        Try
            Dim strSQL As String

            '************************************************************************************************************************************
            '* Create SQL
            '************************************************************************************************************************************
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID"

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' The Guid is sent as a uniqueidentifier parameter.
                cmdData.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                '************************************************************************************************************************************
                '* Create data adapter and fill data set
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new set is created for the lookup.
                    GetDataSet = New clsDsProductSuppliers
                    ' Any matching row goes into the set's "ProductSuppliers" table.
                    daData.Fill(GetDataSet, "ProductSuppliers")
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' Errors are wrapped with the GetDataSet prefix.
            Throw New ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID query as the Guid overload of GetDataSet, and also returns a set, not a
    ''' row. The caller reads the set's ProductSuppliers table, which is empty when the ID is
    ''' absent. Failures carry the GetRecord prefix instead.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProductSuppliersID As System.Guid) As clsDsProductSuppliers
        Try
            Dim strSQL As String

            '************************************************************************************************************************************
            '* Create SQL
            '************************************************************************************************************************************
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID"

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' The ID is the only parameter, so the SQL text is the same on every call.
                cmdData.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                '************************************************************************************************************************************
                '* Create data adapter and fill data set
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new set is created for the record.
                    GetRecord = New clsDsProductSuppliers
                    ' Any row found goes into the "ProductSuppliers" table of the set.
                    daData.Fill(GetRecord, "ProductSuppliers")
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' Wrapped errors name GetRecord, so the caller can see which read failed.
            Throw New ApplicationException("clsDbProductSuppliers.GetRecord: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Despite its name, nothing here limits the result to one row. Every row matching all the
    ''' equality conditions is returned, and with no parameters the whole table, exactly as with the
    ''' parameter overload of GetDataSet.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim aList As List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            '************************************************************************************************************************************
            '* Constuct SQL and WHERE
            '************************************************************************************************************************************
            aList = New List(Of String)
            ' Same six columns as the other reads.
            strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            For Each spParam In aspParams
                ' A parameter without a leading '@' is rejected before the query is built.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only exact matches are used here. There is no LIKE branch.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next spParam
            ' An empty ParamArray means no WHERE is added, so the returned set holds every row.
            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            '************************************************************************************************************************************
            '* Create command
            '************************************************************************************************************************************
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 30-second limit as the other reads.
                cmdData.CommandTimeout = 30
                ' The caller's parameters are bound to the placeholders by name.
                cmdData.Parameters.AddRange(aspParams)
                '************************************************************************************************************************************
                '* Create data adapter and fill data set
                '************************************************************************************************************************************
                Using daData As New SqlDataAdapter(cmdData)
                    ' A new set is created for the results.
                    GetRecord = New clsDsProductSuppliers
                    ' All matching rows go into the set's "ProductSuppliers" table, and the caller
                    ' has to check how many came back.
                    daData.Fill(GetRecord, "ProductSuppliers")
                End Using
            End Using

        Catch thrx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch excError As Exception
            ' Every other failure is wrapped with the GetRecord prefix, keeping the original
            ' exception as the InnerException.
            Throw New ApplicationException("clsDbProductSuppliers.GetRecord: Error retrieving data from table ""ProductSuppliers"": " & excError.Message, excError)
        End Try
    End Function

End Class
