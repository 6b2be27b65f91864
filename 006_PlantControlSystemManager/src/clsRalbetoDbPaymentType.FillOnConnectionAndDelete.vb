Partial Friend NotInheritable Class clsRalbetoDbPaymentType

    #Region "Fill"

    #Region "Fill safe"

    #Region "Fill typed no parameter"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Fill: Fill the dataset with all records from a table by executing
    ''' the select query.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Each parameter filters one column by equality, and with none the whole table is loaded.
        ' No transaction is set on the command, so this overload fails if the connection has a
        ' pending local transaction. In that case use the overloads that take a SqlTransaction.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            For Each parameter As SqlClient.SqlParameter In aspParams
                ' The leading '@' is required because the same name serves as the SQL placeholder
                ' and, once stripped, as the column name. This exception is raised inside the Try,
                ' so it reaches the caller wrapped in a second ApplicationException.
                If Not (parameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                ' The column name is the parameter name with its '@' removed. For example,
                ' "@PaymentName" gives "[PaymentName] = @PaymentName". Trim strips '@' from both
                ' ends of the name. The name is not checked against the table's columns, so an
                ' unknown column fails only when the server runs the query.
                asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If asWhereParams.Count > 0 Then _
                strSelectQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection)
                ' The timeout is in seconds. 15 is half the SqlCommand default of 30.
                cmdSelect.CommandTimeout = 15
                ' The parameters attached here are the same objects whose names were written into
                ' the WHERE text, so each placeholder has exactly one value.
                cmdSelect.Parameters.AddRange(aspParams)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Fill opens the connection if it is closed and closes it again afterwards. A
                    ' connection that is already open is left open. Rows are appended to the
                    ' "PaymentType" table of the dataset, which is created if it is missing.
                    ' Without a primary key on that table, repeated calls add the same rows again.
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            ' ThreadAbortException is caught first so that it is rethrown as it is rather than
            ' wrapped. Every other failure reaches the caller as an ApplicationException with the
            ' original exception as InnerException. That includes a bad parameter name and server
            ' errors.
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Fill: Fill the dataset with all records from a table by executing
    ''' the select query sort by.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This works like Fill with equality filters, then adds a caller-supplied sort. The sort
        ' text goes through CheckPaymentTypeOrderBy before it becomes part of the query.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            For Each parameter As SqlClient.SqlParameter In aspParams
                If Not (parameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If asWhereParams.Count > 0 Then _
                strSelectQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            ' ORDER BY must follow WHERE, so it is appended only after the filter clause is
            ' complete.
            strSelectQuery &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            ' The ArgumentException from CheckPaymentTypeOrderBy is raised inside the Try. It
            ' therefore arrives here and is wrapped, so callers find it only as InnerException.
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of FillLike: Fill the dataset with all records from a table by executing
    ''' the select query like format.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This works like the equality filter, except that string values match by pattern. A mix
        ' of string and non-string parameters gives a mix of LIKE and "=" conditions, all joined
        ' with AND.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            For Each parameter As SqlClient.SqlParameter In aspParams
                If Not (parameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                ' String values are compared with LIKE, so any '%' or '_' wildcards must already
                ' be in the value. A literal '%' or '_' in the value is still read as a wildcard.
                If TypeOf parameter.Value Is String Then
                    asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    ' Every other value uses "=", and that includes Nothing and DBNull. Under the
                    ' default ANSI_NULLS setting, "= NULL" matches no row, so a DBNull filter
                    ' returns nothing rather than the rows holding NULL.
                    asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            ' With no parameters the query has no WHERE clause and every row is loaded.
            If asWhereParams.Count > 0 Then _
                strSelectQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of FillLike: Fill the dataset with all records from a table by executing
    ''' the select query like format sort by.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This is pattern filtering as in FillLike, followed by the checked ORDER BY text.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            For Each parameter As SqlClient.SqlParameter In aspParams
                If Not (parameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                If TypeOf parameter.Value Is String Then
                    asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If asWhereParams.Count > 0 Then _
                strSelectQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            ' The sort text is placed after the WHERE clause, which is built from the LIKE and "="
            ' conditions.
            strSelectQuery &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    #End Region

	#Region "Fill typed on column"

	''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Fill: Fill the dataset with a record from a table by executing the
    ''' select query.
    ''' </summary>
	''' <param name="intPaymentTypeID">Record identifier.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intPaymentTypeID As Integer)
        ' This loads the row with the given identifier. An identifier with no row adds nothing to
        ' the dataset and raises no error.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the Integer argument, so the value
                ' is sent as an int.
                cmdSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Fill: Fill the dataset with a record from a table by executing the
    ''' select query sorted by.
    ''' </summary>
	''' <param name="intPaymentTypeID">Record identifier.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intPaymentTypeID As Integer)
        ' The identifier filter is fixed in the query text, so only the ORDER BY part comes from
        ' the caller.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            ' The order text is checked before the query string is built. A rejected value
            ' therefore never reaches the server.
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType] WHERE [PaymentTypeID] = @PaymentTypeID ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

	#End Region

    #End Region

    #Region "Fill unsafe"

    #Region "Fill typed no parameter"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Fill: Fill the dataset with all records from a table by executing
    ''' the select query.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <remarks>
    '''   Unsafe method. It should be called only if you are programmer. If not, please refer to the
    '''   safe method. Programmers that call this method should handle concurrency control themselves.
    '''   Transaction should also be handled in code.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        ' The transaction is given to the command because SqlClient refuses to run a command on a
        ' connection with a pending local transaction unless the command is enlisted in it.
        ' Nothing may be passed when the connection has no open transaction.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            ' No filter is applied, so every row is read inside the caller's transaction.
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Fill: Fill the dataset with all records from a table by executing
    ''' the select query sort by.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <remarks>
    '''   Unsafe method. It should be called only if you are programmer. If not, please refer to the
    '''   safe method. Programmers that call this method should handle concurrency control themselves.
    '''   Transaction should also be handled in code.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        ' All rows are read inside the caller's transaction and sorted by the checked ORDER BY
        ' text.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            ' There is no WHERE clause in this overload, so ORDER BY follows the table name
            ' directly.
            strSelectQuery &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Fill: Fill the dataset with all records from a table by executing
    ''' the select query.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <remarks>
    '''   Unsafe method. It should be called only if you are programmer. If not, please refer to the
    '''   safe method. Programmers that call this method should handle concurrency control themselves.
    '''   Transaction should also be handled in code.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Equality filters are run inside the caller's transaction. Each parameter name must start
        ' with '@' and name a column of PaymentType.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            For Each parameter As SqlClient.SqlParameter In aspParams
                If Not (parameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            ' With no parameters every row is loaded.
            If asWhereParams.Count > 0 Then _
                strSelectQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Fill: Fill the dataset with all records from a table by executing
    ''' the select query sort by.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <remarks>
    '''   Unsafe method. It should be called only if you are programmer. If not, please refer to the
    '''   safe method. Programmers that call this method should handle concurrency control themselves.
    '''   Transaction should also be handled in code.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Equality filters and the checked sort are run inside the caller's transaction.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            For Each parameter As SqlClient.SqlParameter In aspParams
                If Not (parameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If asWhereParams.Count > 0 Then _
                strSelectQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            ' ORDER BY is appended after the filter so the clause order is valid SQL.
            strSelectQuery &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of FillLike: Fill the dataset with all records from a table by executing
    ''' the select query like format.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <remarks>
    '''   Unsafe method. It should be called only if you are programmer. If not, please refer to the
    '''   safe method. Programmers that call this method should handle concurrency control themselves.
    '''   Transaction should also be handled in code.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Pattern filtering is run inside the caller's transaction. String values use LIKE and all
        ' other values use "=".
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            For Each parameter As SqlClient.SqlParameter In aspParams
                If Not (parameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                ' Only values whose runtime type is String use LIKE. A DBNull or numeric value is
                ' compared with "=".
                If TypeOf parameter.Value Is String Then
                    asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If asWhereParams.Count > 0 Then _
                strSelectQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of FillLike: Fill the dataset with all records from a table by executing
    ''' the select query like format sort by.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <remarks>
    '''   Unsafe method. It should be called only if you are programmer. If not, please refer to the
    '''   safe method. Programmers that call this method should handle concurrency control themselves.
    '''   Transaction should also be handled in code.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Pattern filtering and the checked sort are run inside the caller's transaction.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"
            For Each parameter As SqlClient.SqlParameter In aspParams
                If Not (parameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                If TypeOf parameter.Value Is String Then
                    asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If asWhereParams.Count > 0 Then _
                strSelectQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            strSelectQuery &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

    #End Region

    #Region "Fill typed on column"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Fill: Fill the dataset with a record from a table by executing the
    ''' select query.
    ''' </summary>
    ''' <param name="intPaymentTypeID">Record identifier.</param>
    ''' -----------------------------------------------------------------------------
    ''' <remarks>
    '''   Unsafe method. It should be called only if you are programmer. If not, please refer to the
    '''   safe method. Programmers that call this method should handle concurrency control themselves.
    '''   Transaction should also be handled in code.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intPaymentTypeID As Integer)
        ' The identifier lookup is run inside the caller's transaction. A missing row adds nothing
        ' and raises no error.
        Try
            '--------------------------------------------------------------------------
            Dim strSelectQuery As String
            strSelectQuery = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            '--------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                '------------------------------------------------------------------
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "PaymentType")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Fill: Error retrieving data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub


    #End Region

    #End Region

    #End Region

    #Region "Delete"

    #Region "Delete safe method"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Delete: Deletes a record into a table by executing the delete query.
    ''' </summary>
    ''' <param name="intPaymentTypeID">Record identifier.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Delete(ByVal intPaymentTypeID As Integer)
        ' This opens its own connection from Connection.RalbetoConnectionString. The delete therefore
        ' commits on its own and cannot join a transaction held by the caller.
        Try
            '--------------------------------------------------------------------------
            Dim strDeleteQuery As String
            strDeleteQuery = "DELETE FROM [PaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            '--------------------------------------------------------------------------
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdDelete As New SqlClient.SqlCommand(strDeleteQuery, scConnection)
                    cmdDelete.CommandTimeout = 15

                    cmdDelete.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)


                    ' The affected row count is discarded, so deleting an identifier that does not
                    ' exist is not reported.
                    cmdDelete.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            ' Any failure to open the connection or run the delete reaches the caller as an
            ' ApplicationException with the original exception as InnerException.
            Throw New ApplicationException("clsRalbetoDbPaymentType.Delete: Error deleting data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Delete: Deletes the records of a table that match all the given
    ''' parameters by executing the delete query.
    ''' </summary>
    ''' <param name="aspParams">SqlParameters named "@ColumnName" with the value to match.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This deletes the rows matching every given column value on a connection of its own. It
        ' does not commit as part of any transaction the caller holds.
        Try
            '--------------------------------------------------------------------------
            Dim strDeleteQuery As String
            strDeleteQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strDeleteQuery = "DELETE FROM [PaymentType]"

            '--------------------------------------------------------------------------
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before the parameter names are checked. A bad name
                ' still ends with the connection closed by the Using block, and no statement runs.
                scConnection.Open()
                For Each parameter As SqlClient.SqlParameter In aspParams
                    If Not (parameter.ParameterName.StartsWith("@")) Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                    asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                Next
                ' With no parameters no WHERE clause is added, so the statement deletes every row
                ' of PaymentType. With several parameters the conditions are joined with AND, so a
                ' row is deleted only when it matches all of them.
                If asWhereParams.Count > 0 Then _
                    strDeleteQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")

                Using cmdDelete As New SqlClient.SqlCommand(strDeleteQuery, scConnection)
                    cmdDelete.CommandTimeout = 15
                    cmdDelete.Parameters.AddRange(aspParams)
                    ' The row count is ignored, so matching no rows is not an error.
                    cmdDelete.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Delete: Error deleting data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub


    #End Region

    #Region "Delete unsafe method"


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Delete: Deletes a record into a table by executing the delete query.
    ''' </summary>
    ''' <param name="intPaymentTypeID">Record identifier.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intPaymentTypeID As Integer)
        ' Unlike Fill, ExecuteNonQuery does not open the connection, so the caller must pass it
        ' already open. No transaction is set, so a connection with a pending local transaction
        ' makes this call fail.
        Try
            '--------------------------------------------------------------------------
            Dim strDeleteQuery As String
            strDeleteQuery = "DELETE FROM [PaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            '--------------------------------------------------------------------------
            Using cmdDelete As New SqlClient.SqlCommand(strDeleteQuery, scConnection)
                cmdDelete.CommandTimeout = 15

                cmdDelete.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

                ' An identifier with no row deletes nothing and raises no error.
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Delete: Error deleting data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Delete: Deletes the records of a table that match all the given
    ''' parameters by executing the delete query.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="aspParams">SqlParameters named "@ColumnName" with the value to match.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' The caller's connection must already be open. Each parameter name must start with '@'
        ' and name a column of PaymentType.
        Try
            '--------------------------------------------------------------------------
            Dim strDeleteQuery As String
            strDeleteQuery = String.Empty

            '--------------------------------------------------------------------------
            Dim asWhereParams As New List(Of String)()
            '--------------------------------------------------------------------------
            strDeleteQuery = "DELETE FROM [PaymentType]"
            For Each parameter As SqlClient.SqlParameter In aspParams
                If Not (parameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                asWhereParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            ' With an empty parameter list no WHERE clause is added and every row of PaymentType
            ' is deleted on the caller's connection. Several parameters are joined with AND.
            If asWhereParams.Count > 0 Then _
                strDeleteQuery &= " WHERE " & Join(asWhereParams.ToArray, " AND ")


            '--------------------------------------------------------------------------
            Using cmdDelete As New SqlClient.SqlCommand(strDeleteQuery, scConnection)
                cmdDelete.CommandTimeout = 15
                cmdDelete.Parameters.AddRange(aspParams)
                ' The statement runs without a transaction, so it commits at once unless the
                ' connection is enlisted elsewhere.
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Delete: Error deleting data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub

	''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Summary of Delete: Deletes a record into a table by executing the delete query.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
    ''' <param name="intPaymentTypeID">Record identifier.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Overloads Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intPaymentTypeID As Integer)
        ' The delete runs inside the caller's transaction, so it is undone if that transaction is
        ' rolled back. The connection must be the one the transaction belongs to.
        Try
            '--------------------------------------------------------------------------
            Dim strDeleteQuery As String
            strDeleteQuery = "DELETE FROM [PaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            '--------------------------------------------------------------------------
            Using cmdDelete As New SqlClient.SqlCommand(strDeleteQuery, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 15

                cmdDelete.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

                ' The affected row count is not returned, so a missing identifier goes unreported.
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Don't alert the user when this kind of exceptions happens
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Delete: Error deleting data from table ""PaymentType"": " & exp.Message, exp)
        End Try
    End Sub


#End Region

    #End Region

End Class
