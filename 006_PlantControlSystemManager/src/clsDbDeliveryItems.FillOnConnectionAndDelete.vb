Partial Friend NotInheritable Class clsDbDeliveryItems


    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="aspParams">The column values used as criteria to retrieve the records.
    ''' Column values are passed as System.Data.SqlClient.SqlParameter objects.
    ''' Example: FillLike(ds, cn, New SqlClient.SqlParameter("@fldUserName", "Fred"))
    ''' All of these objects represent a single database column.
    ''' This value will be added to a SQL WHERE clause with column names in square brackets.
    ''' - If the column value is a string, the SQL WHERE clause will use a "LIKE" comparison operator. 
    '''   For other data types the WHERE clause will use an "=".
    '''   For example, FillLike(ds, cn, New SqlClient.SqlParameter("@fldUserName", "Fred")) will select all records
    '''   where the fldUserName column is like "Fred".  FillLike(ds, cn, New SqlClient.SqlParameter("@fldAge", 30)) will
    '''   select all records where the fldAge column is equal to 30.
    ''' Note also that if more than one SqlClient.SqlParameter is passed, the WHERE clause combines 
    ''' column values with the AND operator.</param><remarks></remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' ** Local Variables
        Dim strSQL As String                        ' SQL SELECT Statement
        ' The filter is built from the parameter names themselves. Each name must be "@" followed
        ' by a DeliveryItems column name.
        Dim spParam As System.Data.SqlClient.SqlParameter        ' SQL Parameter
        ' Holds one condition per parameter, in argument order. The conditions are joined with
        ' AND, so a row must satisfy all of them.
        Dim lstWhere As New List(Of String)         ' Parameter List

        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            ' ** Add the parameters.
            For Each spParam In aspParams
                ' ** Test parameter name for leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This check runs inside the Try, so the caller gets it wrapped by the general
                    ' catch below, with this exception as InnerException. One bad name stops the
                    ' whole call before any SQL is sent.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value whose runtime type is String gets LIKE, so "%" and "_" in it act as
                ' wildcards. "Fred" matches only Fred, while "Fred%" also matches Frederick.
                ' Numbers, dates and DBNull.Value all take the "=" branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes every "@" from both ends of the name. "@fldSide" becomes the
                    ' column [fldSide] while the placeholder keeps its "@". The name has to match
                    ' a DeliveryItems column exactly, or execution fails with a SqlException.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull.Value produces "= @name", which matches no rows under SQL Server's
                    ' default ANSI_NULLS setting. This path therefore cannot select rows whose
                    ' column is NULL.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An empty ParamArray leaves no WHERE clause, so every DeliveryItems row is returned.
            If lstWhere.Count > 0 Then
                ' With @fldKillNumber = 12 and @fldSide = "L%", this yields "WHERE [fldKillNumber]
                ' = @fldKillNumber AND [fldSide] LIKE @fldSide".
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' No transaction is attached to this command. If scConnection has a pending local
            ' transaction, execution throws InvalidOperationException, and the overloads taking
            ' stTransaction must be used instead.
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The parameters were added to the command before the adapter runs it, so each
                ' placeholder in the WHERE clause resolves to the SqlParameter it was named after.
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Fill opens scConnection if it is closed and closes it again afterwards, but
                    ' leaves an already open connection open. Rows go into the DataSet table named
                    ' "DeliveryItems", which is created on first use and added to on later calls
                    ' rather than cleared.
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as it is, so a thread abort is never wrapped in the ApplicationException
            ' below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended so the
            ' cause shows without unwrapping. Every retrieval overload labels itself "Fill" in
            ' this text.
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="strOrderBy">The column by which to order the returned records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="aspParams">The column values used as criteria to retrieve the records.
    ''' Column values are passed as System.Data.SqlClient.SqlParameter objects.
    ''' All of these objects represent a single database column.
    ''' This value will be added to a SQL WHERE clause with column names in square brackets.
    ''' - If the column value is a string, the SQL WHERE clause will use a "LIKE" comparison operator. 
    '''   For other data types the WHERE clause will use an "=".
    ''' Note also that if more than one SqlClient.SqlParameter is passed, the WHERE clause combines 
    ''' column values with the AND operator.</param><remarks></remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' ** Local Variables
        Dim strSQL As String                        ' SQL SELECT Statement
        ' Uses the same filter rules as FillLike, followed by an ORDER BY built from strOrderBy.
        Dim spParam As System.Data.SqlClient.SqlParameter        ' SQL Parameter
        Dim lstWhere As New List(Of String)         ' Parameter List

        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            ' ** Add the parameters.
            For Each spParam In aspParams
                ' ** Test parameter name for leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This check happens before anything is sent to the server. The error reaches
                    ' the caller wrapped by the catch below.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE and everything else gets "=", exactly as in FillLike.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, all rows are returned, still sorted.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' strOrderBy goes into the statement verbatim, after the WHERE clause as SQL requires.
            ' It must be a complete ORDER BY list such as "[fldKillNumber] DESC, [ID]".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The adapter opens a closed connection itself and appends to any rows already in
                ' "DeliveryItems".
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="lngfldDeliveryID">The key identifying the record to be filled.</param>
    '''<param name="intID">The key identifying the record to be filled.</param><remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long, ByVal intID As Integer)
        ' ** Local Variables
        Dim strSQL As String        ' SQL SELECT Statement

        ' Both key columns must match together. If no row has that pair, no rows are added and no
        ' error is raised.
        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                ' AddWithValue infers the SQL type from the argument, so the Long is sent as
                ' bigint and the Integer as int.
                cmdToExecute.Parameters.AddWithValue("@ID", intID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' If the DataSet table already holds rows from an earlier call, the fetched
                    ' row is added to them.
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="strOrderBy">The column by which to order the returned records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="lngfldDeliveryID">The key identifying the record to be filled.</param>
    '''<param name="intID">The key identifying the record to be filled.</param><remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long, ByVal intID As Integer)
        ' ** Local Variables
        Dim strSQL As String        ' SQL SELECT Statement

        ' Performs the same key lookup as Fill, with strOrderBy appended verbatim after the WHERE
        ' clause. An empty strOrderBy leaves the rows unsorted.
        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                ' Both values are typed by AddWithValue from the Long and Integer arguments.
                cmdToExecute.Parameters.AddWithValue("@ID", intID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="stTransaction">The SqlTransaction that this method should be enlisted within.</param><remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)
        ' ** Local Variables
        Dim strSQL As String        ' SQL SELECT Statement

        ' This overload has no filter, so it returns every row of DeliveryItems inside
        ' stTransaction.
        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            ' The command carries stTransaction because SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless the command is enlisted in it.
            ' stTransaction must belong to scConnection. Nothing is accepted only when the
            ' connection has no open transaction.
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="strOrderBy">The column by which to order the returned records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="stTransaction">The SqlTransaction that this method should be enlisted within.</param><remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)
        ' ** Local Variables
        Dim strSQL As String        ' SQL SELECT Statement

        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] ORDER BY " & OrderByTerm(strOrderBy)
            ' Enlisted in stTransaction for the same reason as the unsorted overload.
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="stTransaction">The SqlTransaction that this method should be enlisted within.</param>
    '''<param name="aspParams">The column values used as criteria to retrieve the records.
    ''' Column values are passed as System.Data.SqlClient.SqlParameter objects.
    ''' Example: Fill(ds, cn, tn, New SqlClient.SqlParameter("@fldUserName", "Fred"))
    ''' All of these objects represent a single database column.
    ''' This value will be added to a SQL WHERE clause with column names in square brackets,
    ''' using an "=" comparison operator for every data type.
    ''' Note also that if more than one SqlClient.SqlParameter is passed, the WHERE clause combines 
    ''' column values with the AND operator.</param><remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' ** Local Variables
        Dim strSQL As String                        ' SQL SELECT Statement
        ' Filters by equality only. String values are compared with "=", so "%" and "_" in them
        ' are ordinary characters. FillLike is the overload for pattern matching.
        Dim spParam As System.Data.SqlClient.SqlParameter        ' SQL Parameter
        Dim lstWhere As New List(Of String)         ' Parameter List

        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            ' ** Add the parameters.
            For Each spParam In aspParams
                ' ** Test parameter name for leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The error is wrapped by the catch below before it reaches the caller.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A parameter "@fldKillNumber" with value 12 becomes "[fldKillNumber] =
                ' @fldKillNumber".
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, all rows are returned.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The command must be enlisted because the connection carries stTransaction.
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="strOrderBy">The column by which to order the returned records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="stTransaction">The SqlTransaction that this method should be enlisted within.</param>
    '''<param name="aspParams">The column values used as criteria to retrieve the records.
    ''' Column values are passed as System.Data.SqlClient.SqlParameter objects.
    ''' All of these objects represent a single database column.
    ''' This value will be added to a SQL WHERE clause with column names in square brackets,
    ''' using an "=" comparison operator for every data type.
    ''' Note also that if more than one SqlClient.SqlParameter is passed, the WHERE clause combines 
    ''' column values with the AND operator.</param><remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' ** Local Variables
        Dim strSQL As String                        ' SQL SELECT Statement
        ' Applies the equality-only filter of the matching Fill overload, then orders the rows.
        Dim spParam As System.Data.SqlClient.SqlParameter        ' SQL Parameter
        Dim lstWhere As New List(Of String)         ' Parameter List

        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            ' ** Add the parameters.
            For Each spParam In aspParams
                ' ** Test parameter name for leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are compared with "=" here too, never LIKE.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended verbatim after the WHERE clause. An empty value leaves the
            ' rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="stTransaction">The SqlTransaction that this method should be enlisted within.</param>
    '''<param name="aspParams">The column values used as criteria to retrieve the records.
    ''' Column values are passed as System.Data.SqlClient.SqlParameter objects.
    ''' Example: FillLike(ds, cn, tn, New SqlClient.SqlParameter("@fldUserName", "Fred"))
    ''' All of these objects represent a single database column.
    ''' This value will be added to a SQL WHERE clause with column names in square brackets.
    ''' - If the column value is a string, the SQL WHERE clause will use a "LIKE" comparison operator. 
    '''   For other data types the WHERE clause will use an "=".
    ''' Note also that if more than one SqlClient.SqlParameter is passed, the WHERE clause combines 
    ''' column values with the AND operator.</param><remarks></remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' ** Local Variables
        Dim strSQL As String                        ' SQL SELECT Statement
        ' Applies the pattern filter of the connection-only FillLike, but runs inside
        ' stTransaction. It therefore sees changes already made earlier in that transaction.
        Dim spParam As System.Data.SqlClient.SqlParameter        ' SQL Parameter
        Dim lstWhere As New List(Of String)         ' Parameter List

        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            ' ** Add the parameters.
            For Each spParam In aspParams
                ' ** Test parameter name for leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE with wildcards active, and other types get "=".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The command must be enlisted because the connection carries stTransaction.
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="strOrderBy">The column by which to order the returned records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="stTransaction">The SqlTransaction that this method should be enlisted within.</param>
    '''<param name="aspParams">The column values used as criteria to retrieve the records.
    ''' Column values are passed as System.Data.SqlClient.SqlParameter objects.
    ''' All of these objects represent a single database column.
    ''' This value will be added to a SQL WHERE clause with column names in square brackets.
    ''' - If the column value is a string, the SQL WHERE clause will use a "LIKE" comparison operator. 
    '''   For other data types the WHERE clause will use an "=".
    ''' Note also that if more than one SqlClient.SqlParameter is passed, the WHERE clause combines 
    ''' column values with the AND operator.</param><remarks></remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' ** Local Variables
        Dim strSQL As String                        ' SQL SELECT Statement
        ' Combines the pattern filter, the caller's sort order and stTransaction.
        Dim spParam As System.Data.SqlClient.SqlParameter        ' SQL Parameter
        Dim lstWhere As New List(Of String)         ' Parameter List

        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            ' ** Add the parameters.
            For Each spParam In aspParams
                ' ** Test parameter name for leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The String-only LIKE rule applies here as well.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet with records from the DeliveryItems table.
    '''</summary>
    '''<param name="dsDataSet">The System.Data.DataSet that will contain the retrieved records.</param>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used to retrieve the records.</param>
    '''<param name="stTransaction">The SqlTransaction that this method should be enlisted within.</param>
    '''<param name="lngfldDeliveryID">The key identifying the record to be filled.</param>
    '''<param name="intID">The key identifying the record to be filled.</param><remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldDeliveryID As Long, ByVal intID As Integer)
        ' ** Local Variables
        Dim strSQL As String        ' SQL SELECT Statement

        ' Performs the key lookup inside stTransaction. A row deleted earlier in the same
        ' transaction is not returned, even before commit.
        Try
            ' ** Create the SQL string.
            strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' ** Set the command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                ' The Long goes out as bigint and the Integer as int, inferred by AddWithValue.
                cmdToExecute.Parameters.AddWithValue("@ID", intID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "DeliveryItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Fill: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Delete a record from the DeliveryItems table by a composite primary key.
    '''</summary>
    '''<param name="lngfldDeliveryID">Record to delete.</param>
    '''<param name="intID">Record to delete.</param><remarks></remarks>
    Friend Shared Sub Delete(ByVal lngfldDeliveryID As Long, ByVal intID As Integer)
        ' ** Local Variables
        Dim strSQL As String        ' SQL Statement

        ' Opens a private connection from modGlobals.Connection.PcsConnectionString. The delete
        ' therefore runs and commits on its own and never joins a transaction the caller holds on
        ' another connection.
        Try
            ' ** Create a SQL DELETE statement.
            strSQL = "DELETE FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            Using cnConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened explicitly because ExecuteNonQuery, unlike
                ' SqlDataAdapter.Fill, does not open it.
                cnConnection.Open()
                ' ** Define the SqlCommand object.
                Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, cnConnection)
                    ' ** Define the SQL command timeout.
                    cmdToExecute.CommandTimeout = 30
                    ' ** Define SQL parameters.
                    cmdToExecute.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    ' ExecuteNonQuery's affected-row count is discarded, so a key pair that
                    ' matches no row completes without error.
                    cmdToExecute.Parameters.AddWithValue("@ID", intID)
                    ' ** Execute the DELETE.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' This line is reached only on success. On an exception, the Using block still
                ' disposes and closes the connection.
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Delete: Error deleting data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Delete records from DeliveryItems using the specified parameters.
    '''</summary>
    '''<param name="aspParams">Records to be deleted.
    ''' These parameters are used to construct the WHERE clause.  For example, passing
    ''' the UserName as a SqlParameter will create a WHERE clause: "WHERE UserName = <value>".
    ''' If more than one record is passed, they are used to construct an AND clause. For example,
    ''' passing the UserName and Password Parameter objects will yield "WHERE UserName = <value> AND Password = <value>".
    ''' Note that passing no parameters will yield SQL with no WHERE clause, which has the potential
    ''' to delete all records in a table. Note also that column names are created from the ParameterName
    ''' property of the Parameter object by removing the "@" prefix.  So @UserName becomes UserName in the
    ''' WHERE clause. The "@" prefix is required to identify field based SqlParameter objects.</param><remarks></remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' ** Local Variables
        Dim strSQL As String                        ' SQL Statement
        ' Filters by equality only, using the same name-to-column rule as Fill. With no
        ' parameters, it deletes every row in DeliveryItems.
        Dim spParam As System.Data.SqlClient.SqlParameter        ' SQL Parameter
        Dim lstWhere As New List(Of String)         ' Parameter List

        Try
            ' ** Create the SQL DELETE statement.
            strSQL = "DELETE FROM [DeliveryItems]"
            Using cnConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. A bad name is
                ' only reported after the open, and the Using block then closes the connection.
                cnConnection.Open()
                ' ** Add the parameters.
                For Each spParam In aspParams
                    ' ** Test parameter name for leading "@"
                    If Not spParam.ParameterName.StartsWith("@") Then
                        ' The error is wrapped by the catch below with the Delete message.
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' A parameter "@fldDeliveryID" with value 7 becomes "[fldDeliveryID] =
                    ' @fldDeliveryID".
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                ' With no parameters, there is no WHERE clause, and the statement deletes the
                ' entire table.
                If lstWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
                End If
                ' ** Define the SqlCommand object.
                Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, cnConnection)
                    ' ** Define the SQL command timeout.
                    cmdToExecute.CommandTimeout = 30
                    ' ** Add parameters.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' ** Execute the DELETE.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' This line is reached only on success. The Using block closes the connection on
                ' failure.
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Delete: Error deleting data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Delete a record from the DeliveryItems table by a composite primary key.
    '''</summary>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used in the deletion.</param>
    '''<param name="lngfldDeliveryID">Record to delete.</param>
    '''<param name="intID">Record to delete.</param><remarks></remarks>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long, ByVal intID As Integer)
        ' ** Local Variables
        Dim strSQL As String        ' SQL Statement

        ' ExecuteNonQuery does not open the connection, so scConnection must already be open, or
        ' InvalidOperationException is raised and wrapped below. The connection must also have no
        ' pending transaction. Otherwise, use the overload taking stTransaction.
        Try
            ' ** Create a SQL DELETE statement.
            strSQL = "DELETE FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            ' ** Define the SqlCommand object.
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' ** Define the SQL command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Define SQL parameters.
                cmdToExecute.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                ' The row count is not checked, so deleting a key pair that does not exist is not
                ' an error.
                cmdToExecute.Parameters.AddWithValue("@ID", intID)
                ' ** Execute the DELETE.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Delete: Error deleting data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Delete records from DeliveryItems using the specified parameters.
    '''</summary>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used in the deletion.</param>
    '''<param name="aspParams">Records to be deleted.
    ''' These parameters are used to construct the WHERE clause.  For example, passing
    ''' the UserName as a SqlParameter will create a WHERE clause: "WHERE UserName = <value>".
    ''' If more than one record is passed, they are used to construct an AND clause. For example,
    ''' passing the UserName and Password Parameter objects will yield "WHERE UserName = <value> AND Password = <value>".
    ''' Note that passing no parameters will yield SQL with no WHERE clause, which has the potential
    ''' to delete all records in a table. Note also that column names are created from the ParameterName
    ''' property of the Parameter object by removing the "@" prefix.  So @UserName becomes UserName in the
    ''' WHERE clause. The "@" prefix is required to identify field based SqlParameter objects.</param><remarks></remarks>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' ** Local Variables
        Dim strSQL As String                        ' SQL Statement
        ' scConnection must already be open and free of a pending transaction. Passing no
        ' parameters deletes every row.
        Dim spParam As System.Data.SqlClient.SqlParameter        ' SQL Parameter
        Dim lstWhere As New List(Of String)         ' Parameter List

        Try
            ' ** Create the SQL DELETE statement.
            strSQL = "DELETE FROM [DeliveryItems]"
            ' ** Add the parameters.
            For Each spParam In aspParams
                ' ** Test parameter name for leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Raised before the DELETE is sent, so nothing is removed when a name is
                    ' rejected.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' An empty ParamArray skips the WHERE clause, so every row in DeliveryItems is
            ' deleted.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ** Define the SqlCommand object.
            Using cmdToExecute As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' ** Define the SQL command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' ** Execute the DELETE.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Delete: Error deleting data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Delete a record from the DeliveryItems table by a composite primary key.
    '''</summary>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used in the deletion.</param>
    '''<param name="stTransaction">The SqlTransaction that this method should be enlisted within.</param>
    '''<param name="lngfldDeliveryID">Record to delete.</param>
    '''<param name="intID">Record to delete.</param><remarks></remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldDeliveryID As Long, ByVal intID As Integer)
        ' ** Local Variables
        Dim strSQL As String        ' SQL Statement

        ' The delete becomes part of stTransaction and is undone if the caller rolls it back.
        ' Committing is left to the caller.
        Try
            ' ** Create a SQL DELETE statement.
            strSQL = "DELETE FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            ' ** Define the SqlCommand object, enlisted in the transaction.
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' ** Define the SQL command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Define SQL parameters.
                cmdToExecute.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                ' The key pair is typed from the arguments, bigint and int. A pair with no
                ' matching row deletes nothing and raises no error.
                cmdToExecute.Parameters.AddWithValue("@ID", intID)
                ' ** Execute the DELETE.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Delete: Error deleting data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Delete records from DeliveryItems using the specified parameters.
    '''</summary>
    '''<param name="scConnection">The System.Data.SqlClient.SqlConnection used in the deletion.</param>
    '''<param name="stTransaction">The SqlTransaction that this method should be enlisted within.</param>
    '''<param name="aspParams">Records to be deleted.
    ''' These parameters are used to construct the WHERE clause.  For example, passing
    ''' the UserName as a SqlParameter will create a WHERE clause: "WHERE UserName = <value>".
    ''' If more than one record is passed, they are used to construct an AND clause. For example,
    ''' passing the UserName and Password Parameter objects will yield "WHERE UserName = <value> AND Password = <value>".
    ''' Note that passing no parameters will yield SQL with no WHERE clause, which has the potential
    ''' to delete all records in a table. Note also that column names are created from the ParameterName
    ''' property of the Parameter object by removing the "@" prefix.  So @UserName becomes UserName in the
    ''' WHERE clause. The "@" prefix is required to identify field based SqlParameter objects.</param><remarks></remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' ** Local Variables
        Dim strSQL As String                ' SQL Statement
        ' Enlisted in stTransaction, so even a parameterless call that empties the table is undone
        ' by a rollback.
        Dim spParam As SqlClient.SqlParameter        ' SQL Parameter
        Dim lstWhere As New List(Of String) ' Parameter List

        Try
            ' ** Create the SQL DELETE statement.
            strSQL = "DELETE FROM [DeliveryItems]"
            ' ** Add the parameters.
            For Each spParam In aspParams
                ' ** Test parameter name for leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The exception is wrapped below. The transaction itself is neither committed
                    ' nor rolled back here.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, the DELETE has no WHERE clause and removes every row within the
            ' transaction.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ** Define the SqlCommand object, enlisted in the transaction.
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' ** Define the SQL command timeout.
                cmdToExecute.CommandTimeout = 30
                ' ** Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' ** Execute the DELETE.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDeliveryItems.Delete: Error deleting data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try

    End Sub

End Class
