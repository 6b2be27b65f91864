Partial Friend NotInheritable Class clsDbSaleProductRefunds

#Region "Public Sub GetDataTableLike([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataTableLike Function for Table ""SaleProductRefunds"" - [Access Level: Friend]"
    ''' <summary>
    ''' Returns the refunds matching every given parameter, using LIKE for String values and "=" for
    ''' the rest. When nothing matches, an empty table comes back, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'If needed, build the WHERE statement
            For Each spParam In aspParams
                'Validate parameter
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the Catch below wraps it a second time and
                    ' callers find this message in InnerException. It is thrown before any command
                    ' is built, so nothing has been sent to the server.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' The column name is the parameter name with its '@' removed, so
                    ' "@RefundReason" holding "Dam%" becomes "[RefundReason] LIKE @RefundReason".
                    ' Every String value is matched with LIKE, even one with no wildcard, so any %
                    ' or _ in it acts as a wildcard.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, DBNull.Value among them, are compared with "=". Under SQL
                    ' Server's default ANSI_NULLS setting, "= NULL" matches no rows.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alParams.Count > 0 Then
                ' The conditions are joined with AND, so a row must match all of them. For
                ' example, "@SaleID" = 5 and "@RefundReason" = "Dam%" give "WHERE [SaleID] =
                ' @SaleID AND [RefundReason] LIKE @RefundReason". With no parameters there is no
                ' WHERE, and every row is returned.
                strSql &= " WHERE " & Join(alParams.ToArray(), " AND ")
            End If

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds. A query running longer raises a SqlException, which
                ' is wrapped below.
                scmCommand.CommandTimeout = 30
                ' A SqlParameter already held by another command's collection cannot be added
                ' again (ArgumentException). The same parameter objects therefore cannot be passed
                ' to a second call.
                scmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dttDataTable As New clsDtSaleProductRefunds
                    ' SqlDataAdapter.Fill opens scConnection if it is closed and closes it again
                    ' afterwards; an open connection is left open. If scConnection has a pending
                    ' transaction, stTransaction must be that transaction, or the command fails.
                    daDataAdapter.Fill(dttDataTable)

                    'Return the new instance of the data table
                    Return dttDataTable
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            ' This handler must stay above the general Catch. Otherwise that Catch would take the
            ' abort and wrap it in an ApplicationException.
            Throw 'Do not log this error
        Catch exp As Exception
            ' Everything else is wrapped here, including a SqlException for a timeout, an unknown
            ' column name or bad ORDER BY text. The original exception is kept as InnerException.
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetDataTableLikeSort([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataTableLikeSort Function for Table ""SaleProductRefunds"" - [Access Level: Friend]"
    ''' <summary>
    ''' The same filter as GetDataTableLike, with the rows ordered by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'If needed, build the WHERE statement
            For Each spParam In aspParams
                'Validate parameter
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the Catch below wraps it again.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The LIKE or "=" choice follows the value's type, as in GetDataTableLike.
                If TypeOf spParam.Value Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alParams.Count > 0 Then
                strSql &= " WHERE " & Join(alParams.ToArray(), " AND ")
            End If

            ' strOrderBy is appended verbatim after the WHERE clause, since SQL requires WHERE
            ' before ORDER BY. It must be valid ORDER BY text such as "[SaleID] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dttDataTable As New clsDtSaleProductRefunds
                    daDataAdapter.Fill(dttDataTable)

                    'Return the new instance of the data table
                    Return dttDataTable
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            ' Kept above the general Catch so the abort passes through unwrapped.
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetDataTable([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataTable Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Looks up one refund by key. Because SaleProductRefundID is the primary key, the table holds
    ''' one row or, if there is no match, none.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSaleProductRefundID As Integer) As clsDtSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' An Integer value makes AddWithValue send the parameter as SQL int.
                scmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dttDataTable As New clsDtSaleProductRefunds
                    ' Fill opens and closes scConnection itself when it is closed.
                    daDataAdapter.Fill(dttDataTable)

                    'Return the new instance of the data table
                    Return dttDataTable
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function

#End Region
#End Region
#End Region

#Region "Public Sub GetDataTableSort([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataTableSort Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Looks up by key like GetDataTable, with the ORDER BY text appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSaleProductRefundID As Integer) As clsDtSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID ORDER BY " & OrderByTerm(strOrderBy)

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dttDataTable As New clsDtSaleProductRefunds
                    ' With one key there is at most one row, so the ORDER BY has nothing to
                    ' reorder.
                    daDataAdapter.Fill(dttDataTable)

                    'Return the new instance of the data table
                    Return dttDataTable
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function

#End Region
#End Region
#End Region

#Region "Public Sub GetDataSet()"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataSet Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Reads the whole table with no filter, so the result grows with the number of refund rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    ' Rows go into the data set table named "SaleProductRefunds". Fill creates a
                    ' table of that name if the set lacks one.
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetDataSetSort()"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataSetSort Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Reads every row, sorted by strOrderBy, which must be valid ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] ORDER BY " & OrderByTerm(strOrderBy)

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    ' As in GetDataSet, the rows go into the "SaleProductRefunds" table of the
                    ' set.
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetDataSet([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataSet Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Exact-match filter: unlike the Like variants, String values are compared with "=", so
    ''' wildcards in them are matched literally.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'If needed, build the WHERE statement
            For Each spParam In aspParams
                'Validate parameter
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' "Dam%" here matches only a reason that is literally "Dam%".
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If alParams.Count > 0 Then
                strSql &= " WHERE " & Join(alParams.ToArray(), " AND ")
            End If

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Fresh SqlParameter objects are needed on each call, as in GetDataTableLike.
                scmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    ' Fill adds to the new, empty data set, so only this query's rows are present.
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetDataSetSort([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataSetSort Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Exact-match filter as in GetDataSet([Params]), with the ORDER BY text appended after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'If needed, build the WHERE statement
            For Each spParam In aspParams
                'Validate parameter
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If alParams.Count > 0 Then
                strSql &= " WHERE " & Join(alParams.ToArray(), " AND ")
            End If

            ' This must come after the WHERE clause. strOrderBy is inserted unchanged.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetDataSetLike([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataSetLike Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Pattern filter: String values use LIKE, and all other values use "=". No parameters returns
    ''' every row.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'If needed, build the WHERE statement
            For Each spParam In aspParams
                'Validate parameter
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The value's runtime type, not its SqlDbType, picks LIKE or "=". A number passed
                ' as a String gets LIKE.
                If TypeOf spParam.Value Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alParams.Count > 0 Then
                strSql &= " WHERE " & Join(alParams.ToArray(), " AND ")
            End If

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Fresh parameter objects are needed on each call.
                scmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetDataSetLikeSort([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataSetLikeSort Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' The same filter as GetDataSetLike, followed by the ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'If needed, build the WHERE statement
            For Each spParam In aspParams
                'Validate parameter
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only String values get LIKE, so a string stored in some other type gets "=".
                If TypeOf spParam.Value Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alParams.Count > 0 Then
                strSql &= " WHERE " & Join(alParams.ToArray(), " AND ")
            End If

            ' strOrderBy is appended last, after any WHERE clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetDataSet([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetDataSet Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Looks up by key and returns a data set whose "SaleProductRefunds" table has one row, or none
    ''' if the key is not found.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSaleProductRefundID As Integer) As clsDsSaleProductRefunds
        Try
            'Get the default select statement
            Dim strSql As String

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The parameter name must match the placeholder in strSql exactly.
                scmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetRecord()"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetRecord Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    'Warning!!! Optimistic Concurrency:
    'Another user may have updated the data since the data was last queried
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSaleProductRefundID As Integer) As clsDsSaleProductRefunds
        ' Reads one refund by key. No lock is held after the read, so the row can change or vanish
        ' before the caller writes it back.
        Try
            'Get the default select statement
            Dim strSql As String

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    ' The returned set holds this row as read. Later changes by other users are
                    ' not reflected.
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetRecord: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetRecord([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetRecord Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    'Warning!!! Optimistic Concurrency:
    'Another user may have updated the data since the data was last queried
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        ' Exact-match filter: every parameter, strings included, is compared with "=". With no
        ' parameters, every row is returned, not a single record.
        Try
            'Get the default select statement
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'If needed, build the WHERE statement
            For Each spParam In aspParams
                'Validate parameter
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The parameter name gives both the column and the placeholder, so "@SaleID" must
                ' name an existing column, or the server rejects the query.
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If alParams.Count > 0 Then
                strSql &= " WHERE " & Join(alParams.ToArray(), " AND ")
            End If

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The placeholders built above resolve to these parameters by name.
                scmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetRecord: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub GetRecordLike([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "GetRecordLike Function for Table ""SaleProductRefunds"" [Access Level: Friend]"
    'Warning!!! Optimistic Concurrency:
    'Another user may have updated the data since the data was last queried
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        ' Pattern filter like GetDataSetLike. The result can hold any number of rows, not only
        ' one.
        Try
            'Get the default select statement
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alParams As New List(Of String)

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'If needed, build the WHERE statement
            For Each spParam In aspParams
                'Validate parameter
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values get LIKE, so % and _ in them act as wildcards.
                If TypeOf spParam.Value Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' DBNull.Value reaches this branch and is compared with "=".
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If

            Next

            If alParams.Count > 0 Then
                strSql &= " WHERE " & Join(alParams.ToArray(), " AND ")
            End If

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The parameter objects are attached to this command's collection and cannot be
                ' added to another.
                scmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    'Populate the data set
                    Dim dtsDataSet As New clsDsSaleProductRefunds
                    ' Rows matching any combination of the filters are returned, all in one table.
                    daDataAdapter.Fill(dtsDataSet, "SaleProductRefunds")

                    'Return the new instance of the data set
                    Return dtsDataSet
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetRecord: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Function
#End Region
#End Region
#End Region

#Region "Public Sub Fill()"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "Fill Sub for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Uses its own connection built from modGlobals.Connection.PcsConnectionString, outside any
    ''' caller transaction. Rows already in dsDataSet are kept.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            'Get the default select statement
            Dim strSql As String

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened explicitly so the connection's lifetime stays inside this Using block.
                scnConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmCommand.CommandTimeout = 30

                    ' The rows are added to the caller's data set. When the target table defines a
                    ' primary key, an incoming row with an existing SaleProductRefundID refreshes
                    ' that row instead of adding a duplicate. This is why the key column must stay
                    ' in the select list.
                    Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        'Populate the data set
                        daDataAdapter.Fill(dsDataSet, "SaleProductRefunds")
                    End Using
                End Using

                ' On an exception this line is skipped, but leaving the Using block still closes
                ' the connection.
                scnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Sub


#End Region
#End Region
#End Region

#Region "Public Sub FillSort([Params])"
#Region "Primary Key: ""SaleProductRefundID"""
#Region "FillSort Sub for Table ""SaleProductRefunds"" [Access Level: Friend]"
    ''' <summary>
    ''' Same as Fill, with the rows sorted by strOrderBy. strOrderBy follows the same rule as in the
    ''' other Sort methods, and an empty value leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            'Get the default select statement
            Dim strSql As String

            'Begin building the select statement
            'Make sure to include the field linked to the Primary Key
            'That is, make sure to include "[SaleProductRefundID]" in the Select Statement
            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] ORDER BY " & OrderByTerm(strOrderBy)

            'Finally, create the SqlCommand and the SqlDataAdapter to complete the procedure
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened here and closed at the end of the Using block, so it
                ' never outlives the call.
                scnConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scnConnection)
                    ' This timeout applies only to this command.
                    scmCommand.CommandTimeout = 30

                    Using daDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        'Populate the data set
                        daDataAdapter.Fill(dsDataSet, "SaleProductRefunds")
                    End Using
                End Using

                scnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw 'Do not log this error
        Catch exp As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & exp.Message, exp)
        End Try
    End Sub


#End Region
#End Region
#End Region

End Class
