Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSaleProductRefunds

    #Region "Methods: Public"

    ''' <summary>
    '''   This method will retrieve all records stored within the table SaleProductRefunds that
    '''   matches the selection you pass as parameters.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="aspParams">
    '''   An array of SqlParameter objects containing the parameters that will be used within the
    '''   select statement's WHERE clause.
    ''' </param>
    ''' <returns>
    '''   This method will return a dataset containing the information requested.
    ''' </returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        ' Fill opens scConnection if it is closed and closes it again afterwards; an open
        ' connection is left open. Filling by the name "SaleProductRefunds" puts the rows into the
        ' dataset's table of that name; a different name would make Fill add a separate table.
        Try
            Dim strCommand As String
            Dim lstClauses As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' construct the command string
            strCommand = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each spParam In aspParams
                ' The column name is taken from the parameter name with its '@' trimmed, so
                ' "@SaleID" must name a column of SaleProductRefunds. An unknown name only fails
                ' when the server runs the query. A name without the '@' is rejected here, before
                ' any SQL is built, and the handler below wraps that throw like any other error.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' String values are compared with LIKE, so the caller supplies any % or _
                    ' wildcards. For example, @RefundReason = "%damage%" produces "[RefundReason]
                    ' LIKE @RefundReason" and matches every reason containing "damage".
                    lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every other value, including Nothing or DBNull, produces an equality test.
                    ' Under SQL Server's usual ANSI_NULLS setting, "= NULL" matches no row.
                    lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Clauses are joined with AND, so each parameter narrows the result. For example,
            ' "@SaleID" = 5 and "@RefundReason" = "Dam%" give "WHERE [SaleID] = @SaleID AND
            ' [RefundReason] LIKE @RefundReason". With no parameters the WHERE is left out and
            ' every row of the table is returned.
            If lstClauses.Count > 0 Then
                strCommand &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                ' 30 seconds, the same as the SqlCommand default. A longer query fails with a
                ' timeout, which the handler below wraps.
                scmCommand.CommandTimeout = 30
                ' and add the necessary parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetDataSetLike = New clsDsSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetDataSetLike, "SaleProductRefunds")

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            ' ThreadAbortException is rethrown unchanged so that an aborting thread keeps its type
            ' and is not turned into a data error by the general handler below.
            Throw

        Catch excError As Exception

            ' Every other failure, including the '@' check above, reaches the caller as an
            ' ApplicationException that carries the original exception as InnerException.
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Selects rows as GetDataSetLike does and sorts them by strOrderBy. String values use LIKE and
    ''' other values use '=', all joined with AND.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        Try
            Dim strCommand As String
            Dim lstClauses As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' construct the command string
            strCommand = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            ' Built the same way as in GetDataSetLike: the column comes from the trimmed parameter
            ' name, and strings use LIKE while other values use '='.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstClauses.Count > 0 Then
                strCommand &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            ' The ORDER BY text is the only part of the query built from caller text rather than
            ' bound as a parameter, so it is checked instead. Only column names, each with an
            ' optional ASC or DESC, are allowed. For example, "[SaleID] DESC, SaleProductID"
            ' passes, but "LEN(RefundReason)" or any text with a quote, hyphen or semicolon
            ' throws before the command is created. Nothing and the empty string skip the check.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' ORDER BY must follow the WHERE clause. The checked text goes to the server as given,
            ' so column names in it must exist in SaleProductRefunds.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scmCommand.CommandTimeout = 30
                ' and add the necessary parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetDataSetLikeSort = New clsDsSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetDataSetLikeSort, "SaleProductRefunds")

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve a record within the table SaleProductRefunds as defined
    '''   by its primary key.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="intSaleProductRefundID">
    '''   The value of the record's primary key
    ''' </param>
    ''' <returns>
    '''   This method will return a dataset containing the information requested.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal intSaleProductRefundID As Integer) As clsDsSaleProductRefunds
        ' The key is bound as a parameter. A key with no record yields a dataset whose table has
        ' no rows, not an error.
        Try
            ' define the command string
            Dim strCommand As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scmCommand.CommandTimeout = 30
                ' and add the necessary parameters
                scmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetDataSet = New clsDsSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetDataSet, "SaleProductRefunds")

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Selects the record with the given key and applies strOrderBy to that result. The order text
    ''' is checked before any query is built, so an invalid clause never reaches the server.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intSaleProductRefundID As Integer) As clsDsSaleProductRefunds
        Try
            ' Same rule as in GetDataSetLikeSort: column names, each with an optional
            ' ASC or DESC. Nothing and the empty string are not checked.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' define the command string
            Dim strCommand As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID ORDER BY " & OrderByTerm(strOrderBy)

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scmCommand.CommandTimeout = 30
                ' and add the necessary parameters
                scmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetDataSetSort = New clsDsSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetDataSetSort, "SaleProductRefunds")

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve a record within the table SaleProductRefunds as defined
    '''   by its primary key.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="intSaleProductRefundID">
    '''   The value of the record's primary key
    ''' </param>
    ''' <returns>
    '''   This method will return a dataset containing the information requested.
    ''' </returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal intSaleProductRefundID As Integer) As clsDsSaleProductRefunds
        ' Runs the same key query as GetDataSet and returns the whole dataset, not a single row.
        Try
            ' define the command string
            Dim strCommand As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scmCommand.CommandTimeout = 30
                ' and add the necessary parameters
                scmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetRecord = New clsDsSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetRecord, "SaleProductRefunds")

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetRecord: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve one or multiple records stored within the table SaleProductRefunds
    '''   that matches the selection you pass as parameters.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="aspParams">
    '''   An array of SqlParameter objects containing the parameters that will be used within the
    '''   select statement's WHERE clause.
    ''' </param>
    ''' <returns>
    '''   This method will return a dataset containing the information requested.
    ''' </returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        ' Exact-match selection: all parameters use '=' and are joined with AND. With no
        ' parameters, every row is returned.
        Try
            Dim strCommand As String
            Dim lstClauses As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' construct the command string
            strCommand = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Unlike the Like variants, every parameter here is compared with '=', strings
                ' included, so % and _ in a string value are matched literally rather than as
                ' wildcards.
                lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstClauses.Count > 0 Then
                strCommand &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scmCommand.CommandTimeout = 30
                ' and add the necessary parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetRecord = New clsDsSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetRecord, "SaleProductRefunds")

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetRecord: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve one or multiple records stored within the table SaleProductRefunds
    '''   that matches the selection you pass as parameters.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="aspParams">
    '''   An array of SqlParameter objects containing the parameters that will be used within the
    '''   select statement's WHERE clause.
    ''' </param>
    ''' <returns>
    '''   This method will return a dataset containing the information requested.
    ''' </returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSaleProductRefunds
        ' Same selection rules as GetDataSetLike: strings use LIKE with caller-supplied wildcards,
        ' other values use '=', and all clauses are joined with AND.
        Try
            Dim strCommand As String
            Dim lstClauses As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' construct the command string
            strCommand = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each spParam In aspParams
                ' The '@' check runs before any SQL text is built. The trimmed name becomes the
                ' bracketed column, so it must match a column of SaleProductRefunds.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstClauses.Count > 0 Then
                strCommand &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scmCommand.CommandTimeout = 30
                ' and add the necessary parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetRecordLike = New clsDsSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetRecordLike, "SaleProductRefunds")

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetRecord: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve all records stored within table SaleProductRefunds,
    '''   with the result being returned within a clsDrSaleProductRefunds object.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction object on which the query is executed. If transaction is not used
    '''   the VB.NET keyword "Nothing" has to be provided instead.
    ''' </param>
    ''' <returns>
    '''   This method will return a populated structure of type
    '''   clsDrSaleProductRefunds, or Nothing if the table is
    '''   empty.
    ''' </returns>
    ''' <remarks>
    '''   If the SQL query fails or if an error occurs during the adapter fill procedure this
    '''   method will raise an error.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrSaleProductRefunds
        ' No WHERE clause, so the whole table is read even though only its first row is kept.
        Try
            ' query all columns
            Dim strCommand As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            ' initialize the command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                ' stTransaction may be Nothing. If the connection has a pending local transaction,
                ' SqlClient requires the command to carry that transaction, and the query fails
                ' otherwise.
                scmCommand.CommandTimeout = 30

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' fill a data table and return its first row
                    Using dtTable As New clsDtSaleProductRefunds()
                        ' Fill opens scConnection if it is closed and closes it again afterwards;
                        ' an open connection is left open. The row handed back below still belongs
                        ' to this table after the Using block ends.
                        sdaAdapter.Fill(dtTable)
                        ' Only the first row is returned and any further matches are dropped. When
                        ' nothing matches, the function returns Nothing. The cast relies on
                        ' clsDtSaleProductRefunds creating its rows as clsDrSaleProductRefunds.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDrSaleProductRefunds)
                        End If
                    End Using

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve all records stored within the table SaleProductRefunds
    '''   that matches the selection you pass as parameters.
    '''   The result will be returned within a clsDrSaleProductRefunds object.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction object on which the query is executed. If transaction is not used
    '''   the VB.NET keyword "Nothing" has to be provided instead.
    ''' </param>
    ''' <param name="aspParams">
    '''   An array of SqlParameter objects containing the parameters that will be used within the
    '''   select statements WHERE clause.
    ''' </param>
    ''' <returns>
    '''   This method will return a populated structure of type
    '''   clsDrSaleProductRefunds, or Nothing if no record
    '''   matches the selection.
    ''' </returns>
    ''' <remarks>
    '''   If the SQL query fails or if an error occurs during the adapter fill procedure this
    '''   method will raise an error.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSaleProductRefunds
        Try
            Dim strCommand As String
            Dim lstClauses As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' construct the command string
            strCommand = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every parameter uses '=' here, so wildcard characters in strings are matched
                ' literally. Use GetDataRowLike for pattern matching.
                lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstClauses.Count > 0 Then
                strCommand &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' initialize the command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' bind the parameters to the command object
                scmCommand.Parameters.AddRange(aspParams)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' fill a data table and return its first row
                    Using dtTable As New clsDtSaleProductRefunds()
                        sdaAdapter.Fill(dtTable)
                        ' The first row of the result is returned. The function returns Nothing
                        ' when no row matches.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDrSaleProductRefunds)
                        End If
                    End Using

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve all records stored within the table SaleProductRefunds
    '''   that matches the selection you pass as LIKE parameters.
    '''   The result will be returned within a clsDrSaleProductRefunds object.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction object on which the query is executed. If transaction is not used
    '''   the VB.NET keyword "Nothing" has to be provided instead.
    ''' </param>
    ''' <param name="aspParams">
    '''   An array of SqlParameter objects containing the parameters that will be used within the
    '''   select statements WHERE clause.
    ''' </param>
    ''' <returns>
    '''   This method will return a populated structure of type
    '''   clsDrSaleProductRefunds, or Nothing if no record
    '''   matches the selection.
    ''' </returns>
    ''' <remarks>
    '''   If the SQL query fails or if an error occurs during the adapter fill procedure this
    '''   method will raise an error.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSaleProductRefunds
        Try
            Dim strCommand As String
            Dim lstClauses As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' construct the command string
            strCommand = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values use LIKE, so the caller adds % or _. A string without wildcards
                ' matches only that text.
                If TypeOf spParam.Value Is String Then
                    lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, Nothing and DBNull included, produce '='. Under the usual
                    ' ANSI_NULLS setting, a NULL value matches no row.
                    lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstClauses.Count > 0 Then
                strCommand &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' initialize the command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' bind the parameters to the command object
                scmCommand.Parameters.AddRange(aspParams)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' fill a data table and return its first row
                    Using dtTable As New clsDtSaleProductRefunds()
                        sdaAdapter.Fill(dtTable)
                        ' Only the first matching row is returned. Its position depends on server
                        ' order, since no ORDER BY is given.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtTable.Rows(0), clsDrSaleProductRefunds)
                        End If
                    End Using

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve a record within the table SaleProductRefunds as defined
    '''   by its primary key. The result will be returned within a clsDrSaleProductRefunds.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction object on which the query is executed. If transaction is not used
    '''   the VB.NET keyword "Nothing" has to be provided instead.
    ''' </param>
    ''' <param name="intSaleProductRefundID">
    '''   The value of the record's primary key
    ''' </param>
    ''' <returns>
    '''   This method will return a populated structure of type
    '''   clsDrSaleProductRefunds, or Nothing if no record
    '''   with this key exists.
    ''' </returns>
    ''' <remarks>
    '''   If the SQL query fails or if an error occurs during the adapter fill procedure this
    '''   method will raise an error.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSaleProductRefundID As Integer) As clsDrSaleProductRefunds
        Try
            ' select data by primary key
            Dim strCommand As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' initialize the command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' and bind the primary key as parameter
                scmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' fill a data table and return its first row
                    Using dtTable As New clsDtSaleProductRefunds()
                        sdaAdapter.Fill(dtTable)
                        ' The function returns Nothing when no record has this key.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDrSaleProductRefunds)
                        End If
                    End Using

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve all records stored within the table SaleProductRefunds,
    '''   with the result being returned within a clsDtSaleProductRefunds object.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction object on which the query is executed. If transaction is not used
    '''   the VB.NET keyword "Nothing" has to be provided instead.
    ''' </param>
    ''' <returns>
    '''   This method will return a populated structure of type
    '''   clsDtSaleProductRefunds. If the table is empty the
    '''   function's record count will be zero.
    ''' </returns>
    ''' <remarks>
    '''   If the SQL query fails or if an error occurs during the adapter fill procedure this
    '''   method will raise an error.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtSaleProductRefunds
        ' Reads every row of the table. An empty table gives an empty clsDtSaleProductRefunds, not
        ' Nothing.
        Try
            ' define the command string
            Dim strCommand As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"

            ' initialize the command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetDataTable = New clsDtSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve all records stored within the table SaleProductRefunds,
    '''   sort by the chosen field. The result will be returned within a clsDtSaleProductRefunds
    '''   object.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   This parameter contains the field name and ASC or DESC on which the data received
    '''   will be ordered.
    ''' </param>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction object on which the query is executed. If transaction is not used
    '''   the VB.NET keyword "Nothing" has to be provided instead.
    ''' </param>
    ''' <returns>
    '''   This method will return a populated structure of type
    '''   clsDtSaleProductRefunds. If the table is empty the
    '''   function's record count will be zero.
    ''' </returns>
    ''' <remarks>
    '''   If the SQL query fails or if an error occurs during the adapter fill procedure this
    '''   method will raise an error.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtSaleProductRefunds
        Try
            ' The order text is checked before the query string is built. Only column names,
            ' each with an optional ASC or DESC, pass; anything else throws an
            ' ApplicationException through the handler below.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' define the command string
            Dim strCommand As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] ORDER BY " & OrderByTerm(strOrderBy)

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetDataTableSort = New clsDtSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve all records stored within the table SaleProductRefunds
    '''   that matches the selection you pass as parameters.
    '''   The result will be returned within a clsDtSaleProductRefunds object.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction object on which the query is executed. If transaction is not used
    '''   the VB.NET keyword "Nothing" has to be provided instead.
    ''' </param>
    ''' <param name="aspParams">
    '''   An array of SqlParameter objects containing the parameters that will be used within the
    '''   select statement's WHERE clause.
    ''' </param>
    ''' <returns>
    '''   This method will return a populated structure of type
    '''   clsDtSaleProductRefunds. If the table is empty the
    '''   function's record count will be zero.
    ''' </returns>
    ''' <remarks>
    '''   If the SQL query fails or if an error occurs during the adapter fill procedure this
    '''   method will raise an error.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSaleProductRefunds
        Try
            Dim strCommand As String
            Dim lstClauses As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' construct the command string
            strCommand = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' All parameters use '=', strings included. Clauses are joined with AND, and no
                ' parameters means the whole table.
                lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstClauses.Count > 0 Then
                strCommand &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection at a time. AddRange
                ' throws if one of the objects passed in is already held by another command.
                scmCommand.Parameters.AddRange(aspParams)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetDataTable = New clsDtSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    '''   This method will retrieve all records stored within the table SaleProductRefunds
    '''   that matches the selection you pass as parameters and sort by the chosen field.
    '''   The result will be returned within a clsDtSaleProductRefunds object.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   This parameter contains the field name and ASC or DESC on which the data received
    '''   will be ordered.
    ''' </param>
    ''' <param name="scConnection">
    '''   The connection object on which the query is executed.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction object on which the query is executed. If transaction is not used
    '''   the VB.NET keyword "Nothing" has to be provided instead.
    ''' </param>
    ''' <param name="aspParams">
    '''   An array of SqlParameter objects containing the parameters that will be used within the
    '''   select statement's WHERE clause.
    ''' </param>
    ''' <returns>
    '''   This method will return a populated structure of type
    '''   clsDtSaleProductRefunds. If the table is empty the
    '''   function's record count will be zero.
    ''' </returns>
    ''' <remarks>
    '''   If the SQL query fails or if an error occurs during the adapter fill procedure this
    '''   method will raise an error.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSaleProductRefunds
        ' Combines the exact-match filter of GetDataTable with the sort of GetDataTableSort. The
        ' WHERE is built first, then the order text is checked and appended.
        Try
            Dim strCommand As String
            Dim lstClauses As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' construct the command string
            strCommand = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' '=' only, as in GetDataTable. Wildcards in string values are not expanded.
                lstClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstClauses.Count > 0 Then
                strCommand &= " WHERE " & Join(lstClauses.ToArray, " AND ")
            End If
            ' Same order-text rule as above. A rejected clause throws before the command exists,
            ' so no parameter is attached to any collection.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create a command object
            Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The same SqlParameter objects cannot be added to another command while this
                ' collection still holds them.
                scmCommand.Parameters.AddRange(aspParams)

                ' create the data adapter on the basis of the command object
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    ' create a new structure holding the data buffer
                    GetDataTableSort = New clsDtSaleProductRefunds()

                    ' and fill the data buffer
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & excError.Message, excError)

        End Try

    End Function

    #End Region

End Class
