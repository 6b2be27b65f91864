Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosSpecialProducts

#Region " Methods "


#Region " GetDataTableLike "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDtPosSpecialProducts object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <param name="aspParams">Array of SQLParameters for the query.</param>
    ''' <returns>A clsDtPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSpecialProducts
        ' Returns the rows matching every parameter in a new typed table: strings match by LIKE
        ' pattern, other values by "=".
        Dim dtDataTable As clsDtPosSpecialProducts
        Dim strSql As String
        Dim aspParam As SqlParameter
        Dim astrWhere As New List(Of String)
        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each aspParam In aspParams
                ' The parameter name also serves as the column name, so "@SpecialProductQuantity"
                ' filters "[SpecialProductQuantity]". Trim removes "@" from both ends. A name
                ' without the leading "@" stops here before any query runs. This exception is
                ' itself caught below and wrapped, so callers find it as the InnerException.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' String values filter with LIKE, so any wildcards come from the caller's
                    ' value. "AB%" for "@SpecialProductProductCode" matches every code starting
                    ' with AB. A value without wildcards matches only that exact text.
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Guids, numbers and every other non-string value compare with "=". A DBNull
                    ' value also lands here, and "= NULL" matches no rows under standard SQL NULL
                    ' comparison.
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause and every row is returned. With several
            ' parameters all must match, e.g. "WHERE [SpecialProductProductCode] LIKE
            ' @SpecialProductProductCode AND [SpecialProductQuantity] = @SpecialProductQuantity".
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            ' When stTransaction is not Nothing it must belong to scConnection. If scConnection
            ' has a pending local transaction, the command must carry it. Otherwise execution
            ' fails and the error is wrapped below.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds. A query running longer fails with a SqlException,
                ' which is wrapped below.
                scmCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection. Callers build new
                ' parameter objects for each call rather than passing ones already added to
                ' another command.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' A new table is created on every call. If Fill fails, the exception leaves
                    ' before the Return, so a partly filled table is never handed back.
                    dtDataTable = New clsDtPosSpecialProducts
                    ' Fill opens scConnection if it is closed and closes it again afterwards. An
                    ' already open connection, as any transaction needs, is left open.
                    sdaDataAdapter.Fill(dtDataTable)
                End Using
            End Using
            Return dtDataTable
        Catch exError As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so the general handler below does not
            ' wrap it and hide its type. The runtime raises it again at the end of the catch block
            ' in any case.
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            ' Every other failure ends up here: the missing "@" check, SQL errors and timeouts.
            ' The caller sees an ApplicationException with the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataTableLikeSort "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDtPosSpecialProducts object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <param name="aspParams">Array of SQLParameters for the query.</param>
    ''' <returns>A clsDtPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSpecialProducts
        ' Filters the same way as GetDataTableLike, then sorts by strOrderBy.
        Dim dtDataTable As clsDtPosSpecialProducts
        Dim strSql As String
        Dim aspParam As SqlParameter
        Dim astrWhere As New List(Of String)
        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' As in GetDataTableLike, a string value is a LIKE pattern whose wildcards
                    ' come from the caller.
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            ' strOrderBy is inserted as SQL text after any WHERE clause. It must be a valid ORDER
            ' BY list, e.g. "[SpecialProductQuantity] DESC, [SpecialProductProductCode]".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Parameter objects added here cannot be added to another command's collection, so
                ' each call needs fresh ones.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dtDataTable = New clsDtPosSpecialProducts
                    sdaDataAdapter.Fill(dtDataTable)
                End Using
            End Using
            Return dtDataTable
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataTable "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDtPosSpecialProducts object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <param name="guidSpecialProductID">[SpecialProductID] value.</param>
    ''' <returns>A clsDtPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialProductID As System.Guid) As clsDtPosSpecialProducts
        ' Looks up rows by [SpecialProductID]. An unmatched ID returns an empty table, not an
        ' error.
        Dim strSql As String
        Dim dtDataTable As clsDtPosSpecialProducts

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] " & _
                "WHERE [SpecialProductID] = @SpecialProductID"
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' AddWithValue takes the parameter type from the Guid, so the comparison is
                ' against a uniqueidentifier value.
                scmCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dtDataTable = New clsDtPosSpecialProducts
                    sdaDataAdapter.Fill(dtDataTable)
                End Using
            End Using
            Return dtDataTable
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataTableSort "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDtPosSpecialProducts object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <param name="guidSpecialProductID">[SpecialProductID] value.</param>
    ''' <returns>A clsDtPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialProductID As System.Guid) As clsDtPosSpecialProducts
        ' Performs the same ID lookup as GetDataTable, sorted by strOrderBy.
        Dim strSql As String
        Dim dtDataTable As clsDtPosSpecialProducts

        Try
            ' strOrderBy follows the WHERE clause directly and has the same syntax rules as in the
            ' other sorted methods.
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] " & _
                "WHERE [SpecialProductID] = @SpecialProductID ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dtDataTable = New clsDtPosSpecialProducts
                    sdaDataAdapter.Fill(dtDataTable)
                End Using
            End Using
            Return dtDataTable
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataSet "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDsPosSpecialProducts object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosSpecialProducts
        ' Reads the whole table with no filter. A call with only the connection and transaction
        ' resolves to this overload rather than the ParamArray one, and both give the same rows.
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    ' Rows go into the DataSet table named "PosSpecialProducts". If the DataSet
                    ' has no table of that name, Fill adds one.
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataSetSort "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDsPosSpecialProducts object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosSpecialProducts
        ' Returns the whole table, sorted by strOrderBy.
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts

        Try
            ' With no WHERE clause, strOrderBy is appended directly after FROM.
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataSetParams "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDsPosSpecialProducts object.
    ''' </summary>
    ''' <param name="aspParams">Array of SQLParameters for the query.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        ' Exact-match filter over whichever columns the parameter names give. No parameters
        ' returns every row.
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts
        Dim aspParam As SqlParameter
        Dim astrWhere As New List(Of String)

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Unlike the "Like" methods, every value compares with "=", strings included. A
                ' "%" in a value is therefore matched as a literal character.
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next
            ' Several parameters are joined with AND, so a row must match all of them.
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataSetSortParams "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDsPosSpecialProducts object.
    ''' </summary>
    ''' <param name="aspParams">Array of SQLParameters for the query.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        ' Filters the same way as the exact-match GetDataSet overload, then sorts by strOrderBy.
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts
        Dim aspParam As SqlParameter
        Dim astrWhere As New List(Of String)

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Strings compare with "=" here, not LIKE.
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataSetLikeParams "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDsPosSpecialProducts object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <param name="aspParams">Array of SQLParameters for the query.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        ' Pattern filter into the typed DataSet: strings use LIKE, other values "=".
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts
        Dim aspParam As SqlParameter
        Dim astrWhere As New List(Of String)

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' A string value is a LIKE pattern, and its wildcards come from the caller.
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Each SqlParameter can sit in only one collection, so callers do not reuse these
                ' objects in a later call.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataSetLikeSortParams "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDsPosSpecialProducts object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <param name="aspParams">Array of SQLParameters for the query.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        ' Filters the same way as GetDataSetLike, then sorts by strOrderBy.
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts
        Dim aspParam As SqlParameter
        Dim astrWhere As New List(Of String)

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            ' The ORDER BY text follows any WHERE clause and must be valid SQL column syntax.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetDataSet "
    ''' <summary>
    ''' Process a SQL query of type SELECT and return the result in a clsDsPosSpecialProducts object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <param name="guidSpecialProductID">[SpecialProductID] value.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialProductID As System.Guid) As clsDsPosSpecialProducts
        ' A call with a Guid argument selects this overload, and a call with SqlParameter
        ' arguments selects the ParamArray one.
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] " & _
                "WHERE [SpecialProductID] = @SpecialProductID"
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The parameter type is inferred from the Guid, giving a uniqueidentifier
                ' comparison.
                scmCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetRecord "
    ''' <summary>
    ''' Process a SQL query of type SELECT which only returns a single record, and return the result in a clsDsPosSpecialProducts 
    ''' object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <param name="guidSpecialProductID">[SpecialProductID] value.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialProductID As System.Guid) As clsDsPosSpecialProducts
        ' Nothing limits the result to one row. Every row with this ID is returned, and an
        ' unmatched ID gives an empty table.
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] " & _
                "WHERE [SpecialProductID] = @SpecialProductID"
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetRecord: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetRecordParams "
    ''' <summary>
    ''' Process a SQL query of type SELECT which only returns a single record, and return the result in a clsDsPosSpecialProducts 
    ''' object.
    ''' </summary>
    ''' <param name="aspParams">Array of SQLParameters for the query.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        ' Nothing here restricts the result to a single row. Every row matching all parameters is
        ' returned, and with no parameters the whole table.
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts
        Dim aspParam As SqlParameter
        Dim astrWhere As New List(Of String)

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Strings compare with "=", so values are matched literally.
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetRecord: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " GetRecordLikeParams "
    ''' <summary>
    ''' Process a SQL query of type SELECT which only returns a single record, and return the result in a clsDsPosSpecialProducts 
    ''' object.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection object to be used when executing the query.</param>
    ''' <param name="stTransaction">SQLTransaction object to be used when executing the query.</param>
    ''' <param name="aspParams">Array of SQLParameters for the query.</param>
    ''' <returns>A clsDsPosSpecialProducts instance where the queried records are returned.</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecialProducts
        ' The single-record contract is not enforced here either. Strings use LIKE, so a pattern
        ' such as "A%" can return many rows.
        Dim strSql As String
        Dim dsDataSet As clsDsPosSpecialProducts
        Dim aspParam As SqlParameter
        Dim astrWhere As New List(Of String)

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' The LIKE pattern's wildcards come from the caller's value.
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPosSpecialProducts
                    sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                End Using
            End Using
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetRecord: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Function
#End Region


#Region " Fill "
    ''' <summary>
    ''' Fill a DataSet object with records in the PosSpecialProducts table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object where the records will be returned.</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Uses its own connection from Connection.PcsConnectionString, so it takes part in no
        ' caller transaction. The Using block closes the connection on return, including on
        ' failure.
        Dim strSql As String

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        ' Rows are added to dsDataSet without clearing it first. If the target
                        ' table has a primary key, incoming rows with a matching key update the
                        ' existing rows instead of being added again.
                        sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            ' Failures opening the connection are wrapped here as well as query errors, with the
            ' original as InnerException.
            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Sub
#End Region


#Region " FillSort "
    ''' <summary>
    ''' Fill a DataSet object with records in the PosSpecialProducts table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object where the records will be returned.</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Same as Fill, with strOrderBy appended directly after FROM.
        Dim strSql As String

        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] ORDER BY " & OrderByTerm(strOrderBy)
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        ' Rows already in dsDataSet keep their positions, so the sort applies only
                        ' to the rows this call adds.
                        sdaDataAdapter.Fill(dsDataSet, "PosSpecialProducts")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw ' Do nothing, this kind of exception is automatically re-thrown by the CLR.
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & _
                                            exError.Message, exError)
        End Try
    End Sub
#End Region

#End Region

End Class
