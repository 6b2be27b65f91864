Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbDeliveryItems

#Region " Public Methods"

    ''' <summary>
    ''' This sub is used to retrieve the contents of 
    ''' the table to a populated dataset.
    ''' </summary>
    ''' <param name="scConnection">An open connection object to use for the command</param>
    ''' <param name="stTransaction">The transaction to execute under</param>
    ''' <param name="lngfldDeliveryID">Primary key for table</param>
    ''' <param name="intID">Primary key for table</param>
    ''' <returns>clsDsDeliveryItems</returns>
    ''' <remarks>Will not copy over table/field descriptions</remarks>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDeliveryID As Long, ByVal intID As Int32) As clsDsDeliveryItems

        Try
            Dim strSQL As String
            ' The adapter maps result columns onto the DeliveryItems table by name. A column the
            ' dataset lacks is added by the default MissingSchemaAction, so this column list and
            ' clsDsDeliveryItems have to match.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            ' When the connection has a pending local transaction, stTransaction must be that
            ' transaction, because SqlClient refuses a command without it on such a connection.
            ' Nothing is accepted only when the connection has no transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The value is in seconds and equals SqlCommand's own default, so the limit is the
                ' same as without this line.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type: bigint for Long, int for
                ' Int32.
                scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                scCommand.Parameters.AddWithValue("@ID", intID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Populate tblValues
                    Dim dsDataSet As New clsDsDeliveryItems
                    ' Each call creates a new dataset, so rows never pile up across calls. When no
                    ' row matches, the table is empty; the method does not return Nothing.
                    sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so the general handler below does not wrap it, and callers still
            ' see an abort as ThreadAbortException.
            Throw
        Catch ex As Exception
            ' The message adds the method and table name, and the original exception remains
            ' available as InnerException.
            Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This Function is used to retrieve the contents of the
    ''' a single record to a populated dataset.
    ''' </summary>
    ''' <param name="scConnection">An open connection object to use for the command</param>
    ''' <param name="stTransaction">The transaction to execute under</param>
    ''' <param name="lngfldDeliveryID">Primary key for table</param>
    ''' <param name="intID">Primary key for table</param>
    ''' <returns>clsDsDeliveryItems</returns>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDeliveryID As Long, ByVal intID As Int32) As clsDsDeliveryItems

        ' Runs the same query as GetDataSet and, like it, returns a new dataset on every call.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                scCommand.Parameters.AddWithValue("@ID", intID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Populate tblValues
                    Dim dsDataSet As New clsDsDeliveryItems
                    sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.GetRecord: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This Function is used to retrieve the contents of the
    ''' a single record to a populated dataset.
    ''' </summary>
    ''' <param name="scConnection">An open connection object to use for the command</param>
    ''' <param name="stTransaction">The transaction to execute under</param>
    ''' <param name="aspParams">Zero or parameters with which to filter the record</param>
    ''' <returns>clsDsDeliveryItems</returns>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

        ' The condition is built only from the supplied parameters, and values reach the server
        ' only as parameters.
        Try
            '1.   Build the dynamic SQL
            '2a.  Initialize a string builder
            Dim sbSQL As New System.Text.StringBuilder
            Dim prmParam As SqlParameter

            '2b.  Create WHERE clause if any parameters supplied
            Dim lstWhereClause As New List(Of String)
            sbSQL.Append("SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]")
            ' Each parameter name serves as both the column name and the placeholder: "@fldSide"
            ' becomes "[fldSide] = @fldSide". So a name must match a DeliveryItems column, and
            ' Trim strips @ from both ends. With no parameters no WHERE is added, and the whole
            ' table is returned.
            For Each prmParam In aspParams
                'Enforce the leading @ symbol on the parameter name
                If prmParam.ParameterName.StartsWith("@") = False Then
                    ' Raised inside the Try, so the caller receives it wrapped in the general
                    ' ApplicationException below, with this one as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                'Add WHERE clause for this parameter
                lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next  'For Each prmParam
            If lstWhereClause.Count > 0 Then
                sbSQL.Append(" WHERE ")
                ' Conditions are joined only with AND, so a row must match every parameter. Two
                ' parameters give "[fldDeliveryID] = @fldDeliveryID AND [ID] = @ID".
                sbSQL.Append(Join(lstWhereClause.ToArray, " AND "))
            End If

            '3.   Execute the dynamic SQL
            Using scCommand As New SqlCommand(sbSQL.ToString, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's parameter collection, and
                ' disposing the command does not remove it, so the same parameter objects cannot
                ' be passed to a second call. Build new ones for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Populate tblValues
                    Dim dsDataSet As New clsDsDeliveryItems
                    sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.GetRecord: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This Function is used to retrieve the contents of the
    ''' a single record to a populated dataset.
    ''' </summary>
    ''' <param name="scConnection">An open connection object to use for the command</param>
    ''' <param name="stTransaction">The transaction to execute under</param>
    ''' <param name="aspParams">Zero or parameters with which to filter the record</param>
    ''' <returns>clsDsDeliveryItems</returns>
    ''' <remarks>
    ''' Note:  Use Like (%value%) comparision for any strings passed in
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

        ' Differs from the parameter overload of GetRecord only in how string values are compared.
        Try
            '1.   Build the dynamic SQL
            '2a.  Initialize a string builder
            Dim sbSQL As New System.Text.StringBuilder
            Dim prmParam As SqlParameter

            '2b.  Create WHERE clause if any parameters supplied
            Dim lstWhereClause As New List(Of String)
            sbSQL.Append("SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]")

            For Each prmParam In aspParams
                'Enforce the leading @ symbol on the parameter name
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                'Add WHERE clause for this parameter
                If TypeOf prmParam.Value Is String Then
                    ' The choice between LIKE and = depends on the runtime type of Value, not on
                    ' the parameter's DbType. No wildcard is added here, so any % or _ has to be
                    ' in the string itself. "ABC" matches only ABC, while "%ABC%" matches any
                    ' value containing it.
                    lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    ' Non-string values get an exact match. A DBNull.Value compares with = NULL,
                    ' which is never true under SQL Server's default ANSI_NULLS setting, so it
                    ' returns no rows instead of the null ones.
                    lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next  'For Each prmParam

            If lstWhereClause.Count > 0 Then
                sbSQL.Append(" WHERE ")
                sbSQL.Append(Join(lstWhereClause.ToArray, " AND "))
            End If

            '3.   Execute the dynamic SQL
            Using scCommand As New SqlCommand(sbSQL.ToString, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Populate tblValues
                    Dim dsDataSet As New clsDsDeliveryItems
                    sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.GetRecord: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Friend Shared Methods"

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens and owns its own connection, so it cannot join a caller's transaction.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Rows go into the caller's dataset under DeliveryItems, and rows already
                    ' there stay. A second call appends them again, unless the table has a primary
                    ' key, in which case rows with matching keys are refreshed in place.
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        'Populate tblValues
                        sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    End Using
                End Using
                ' End Using also closes the connection through Dispose, so an exception raised
                ' earlier still releases it.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table, but sorts it
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="strOrderBy">The column name(s) with which to sort.</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ValidateOrderBy(strOrderBy)
            Dim strSQL As String
            ' The sort expression is concatenated rather than parameterised, because ORDER BY
            ' columns cannot be passed as parameters. ValidateOrderBy has to run before this
            ' string is built.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        'Populate tblValues
                        sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="aspParams">Zero or parameters with which to query the table</param>
    ''' <remarks>   Note:  Use exact comparison equality for parameters [field] = @[field]</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filter on a new connection. The same rules for parameter names and reuse
        ' apply as in GetRecord.
        Try
            '1.   Build the dynamic SQL
            '2a.  Initialize a string builder
            Dim sbSQL As New System.Text.StringBuilder
            Dim prmParam As SqlParameter

            '2b.  Create WHERE clause if any parameters supplied
            Dim lstWhereClause As New List(Of String)
            sbSQL.Append("SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]")
            For Each prmParam In aspParams
                'Enforce the leading @ symbol on the parameter name
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                'Add WHERE clause for this parameter
                lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next  'For Each prmParam
            If lstWhereClause.Count > 0 Then
                sbSQL.Append(" WHERE ")
                sbSQL.Append(Join(lstWhereClause.ToArray, " AND "))
            End If

            '3.   Execute the dynamic SQL
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSQL.ToString, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are attached only after the SQL text is built, so each
                    ' placeholder in the text has a parameter of the same name.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        'Populate tblValues
                        sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    End Using
                End Using
                ' End Using closes the connection as well, so an exception raised earlier still
                ' releases it.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table, but sorts it.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="strOrderBy">The column name(s) with which to sort.</param>
    ''' <param name="aspParams">Zero or parameters with which to query the table</param>
    ''' <remarks>
    ''' Note:  Use exact comparison equality for parameters [field] = @[field]
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            '1.   Build the dynamic SQL
            '2a.  Initialize a string builder
            Dim sbSQL As New System.Text.StringBuilder
            Dim prmParam As SqlParameter

            '2b.  Create WHERE clause if any parameters supplied
            Dim lstWhereClause As New List(Of String)
            sbSQL.Append("SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]")
            For Each prmParam In aspParams
                'Enforce the leading @ symbol on the parameter name
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                'Add WHERE clause for this parameter
                lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next  'For Each prmParam
            If lstWhereClause.Count > 0 Then
                sbSQL.Append(" WHERE ")
                sbSQL.Append(Join(lstWhereClause.ToArray, " AND "))
            End If

            'Add Order By clause
            ValidateOrderBy(strOrderBy)
            ' Appended after the WHERE clause because SQL Server requires ORDER BY to follow it.
            ' The expression was checked just above.
            sbSQL.AppendFormat(" ORDER BY {0}", OrderByTerm(strOrderBy))

            '3.   Execute the dynamic SQL
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSQL.ToString, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        'Populate tblValues
                        sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="aspParams">Zero or parameters with which to query the table</param>
    ''' <remarks>   
    ''' Note:  Use Like comparison matching for parameters containing strings [field] = %@[field]%
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Same as the exact-match Fill, except that string values are compared with LIKE.
        Try
            '1.   Build the dynamic SQL
            '2a.  Initialize a string builder
            Dim sbSQL As New System.Text.StringBuilder
            Dim prmParam As SqlParameter

            '2b.  Create WHERE clause if any parameters supplied
            Dim lstWhereClause As New List(Of String)
            sbSQL.Append("SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]")
            For Each prmParam In aspParams
                'Enforce the leading @ symbol on the parameter name
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                'Add WHERE clause for this parameter
                If TypeOf prmParam.Value Is String Then
                    lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next  'For Each prmParam
            If lstWhereClause.Count > 0 Then
                sbSQL.Append(" WHERE ")
                sbSQL.Append(Join(lstWhereClause.ToArray, " AND "))
            End If

            '3.   Execute the dynamic SQL
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSQL.ToString, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        'Populate tblValues
                        sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table, but sorts it.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="strOrderBy">The column name(s) with which to sort.</param>
    ''' <param name="aspParams">Zero or parameters with which to query the table</param>
    ''' <remarks>   
    ''' Note:  Use Like comparison matching for parameters containing strings [field] = %@[field]%
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Combines the LIKE filter with a checked sort. A bad sort expression throws only after
        ' the filter has been built, but before anything is sent.
        Try
            '1.   Build the dynamic SQL
            '2a.  Initialize a string builder
            Dim sbSQL As New System.Text.StringBuilder
            Dim prmParam As SqlParameter

            '2b.  Create WHERE clause if any parameters supplied
            Dim lstWhereClause As New List(Of String)
            sbSQL.Append("SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]")
            For Each prmParam In aspParams
                'Enforce the leading @ symbol on the parameter name
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                'Add WHERE clause for this parameter
                If TypeOf prmParam.Value Is String Then
                    lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next  'For Each prmParam
            If lstWhereClause.Count > 0 Then
                sbSQL.Append(" WHERE ")
                sbSQL.Append(Join(lstWhereClause.ToArray, " AND "))
            End If

            'Add Order By clause
            ValidateOrderBy(strOrderBy)
            sbSQL.AppendFormat(" ORDER BY {0}", OrderByTerm(strOrderBy))

            '3.   Execute the dynamic SQL
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSQL.ToString, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        'Populate tblValues
                        sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="lngfldDeliveryID">Primary key for table</param>
    ''' <param name="intID">Primary key for table</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldDeliveryID As Long, ByVal intID As Int32)
        ' Key lookup on a new connection. The rows are added to the caller's dataset rather than
        ' to a new one.
        Try
            '1.  Attempt to fill the dataset through a direct query
            Dim strSQL As String
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    scCommand.Parameters.AddWithValue("@ID", intID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        'Populate dataset
                        sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="strOrderBy">The column name(s) with which to sort.</param>
    ''' <param name="lngfldDeliveryID">Primary key for table</param>
    ''' <param name="intID">Primary key for table</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldDeliveryID As Long, ByVal intID As Int32)
        Try
            '1.  Attempt to fill the dataset through a direct query
            ValidateOrderBy(strOrderBy)
            Dim strSQL As String
            ' The key filter is parameterised; only the checked sort expression is concatenated
            ' after it.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    scCommand.Parameters.AddWithValue("@ID", intID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        'Populate dataset
                        sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="scConnection">An open connection object to use for the command</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            '1.  Attempt to fill the dataset through a direct query
            Dim strSQL As String
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            ' No transaction is set here, so this fails on a connection that has a pending local
            ' transaction. The caller owns the connection. If it is closed, the adapter opens it
            ' for the fill and closes it again afterwards.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Populate dataset
                    sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using  'Do not close the connection - It will be handled elsewhere
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="strOrderBy">The column name(s) with which to sort.</param>
    ''' <param name="scConnection">An open connection object to use for the command</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Works on the caller's connection, which is left open. The sort expression is checked
        ' before the query is built.
        Try
            '1.  Attempt to fill the dataset through a direct query
            ValidateOrderBy(strOrderBy)
            Dim strSQL As String
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Populate dataset
                    sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using  'Do not close the connection - It will be handled elsewhere
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="aspParams">Zero or parameters with which to query the table</param>
    ''' <remarks>
    ''' Note:  Use exact comparison equality for parameters [field] = @[field]
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filter on the caller's connection, with no transaction, so the same
        ' transaction rule applies as for the connection-only Fill.
        Try
            '1.   Build the dynamic SQL
            '2a.  Initialize a string builder
            Dim sbSQL As New System.Text.StringBuilder
            Dim prmParam As SqlParameter

            '2b.  Create WHERE clause if any parameters supplied
            Dim lstWhereClause As New List(Of String)
            sbSQL.Append("SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]")
            For Each prmParam In aspParams
                'Enforce the leading @ symbol on the parameter name
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                'Add WHERE clause for this parameter
                lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next  'For Each prmParam
            If lstWhereClause.Count > 0 Then
                sbSQL.Append(" WHERE ")
                sbSQL.Append(Join(lstWhereClause.ToArray, " AND "))
            End If

            '3.   Execute the dynamic SQL
            Using scCommand As New SqlCommand(sbSQL.ToString, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Populate dataset
                    sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using  'Do not close the connection - It will be handled elsewhere
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure fills the dataset with 
    ''' the contents of the table, but sorts it.
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill</param>
    ''' <param name="strOrderBy">The column name(s) with which to sort.</param>
    ''' <param name="scConnection">An open connection object to use for the command</param>
    ''' <param name="aspParams">Zero or parameters with which to query the table</param>
    ''' <remarks>
    ''' Note:  Use exact comparison equality for parameters [field] = @[field]
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filter plus a checked sort on the caller's connection. The connection stays
        ' open afterwards for the caller to manage.
        Try
            '1.   Build the dynamic SQL
            '2a.  Initialize a string builder
            Dim sbSQL As New System.Text.StringBuilder
            Dim prmParam As SqlParameter

            '2b.  Create WHERE clause if any parameters supplied
            Dim lstWhereClause As New List(Of String)
            sbSQL.Append("SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]")
            For Each prmParam In aspParams
                'Enforce the leading @ symbol on the parameter name
                If prmParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                'Add WHERE clause for this parameter
                lstWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next  'For Each prmParam
            If lstWhereClause.Count > 0 Then
                sbSQL.Append(" WHERE ")
                sbSQL.Append(Join(lstWhereClause.ToArray, " AND "))
            End If

            'Add Order By clause
            ValidateOrderBy(strOrderBy)
            sbSQL.AppendFormat(" ORDER BY {0}", OrderByTerm(strOrderBy))

            '3.   Execute the dynamic SQL
            Using scCommand As New SqlCommand(sbSQL.ToString, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Populate dataset
                    sdaDataAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using  'Do not close the connection - It will be handled elsewhere
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rejects sort expressions that contain anything other than
    ''' column names, brackets, dots, commas and whitespace.
    ''' </summary>
    ''' <param name="strOrderBy">The column name(s) with which to sort.</param>
    Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
        ' Nothing passes this check, and so does an empty or all-whitespace string, which leaves
        ' the rows unsorted. Only a comma-separated list of column names, each optionally followed
        ' by ASC or DESC, is allowed. "[fldSide] DESC, ID" passes, while any quote, semicolon,
        ' hyphen, parenthesis or further word makes it throw. Column names are not checked here,
        ' so an unknown column fails only at the server.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller runs this inside its Try, so the exception reaches the caller wrapped
            ' again with a "clsDbDeliveryItems.Fill" prefix, and this exception becomes the
            ' InnerException.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
    End Sub

#End Region

End Class
