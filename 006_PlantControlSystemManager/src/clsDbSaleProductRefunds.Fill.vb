' Loads rows from the SaleProductRefunds table into a DataTable named SaleProductRefunds inside a
' DataSet the caller supplies, always selecting the same four columns. Each overload builds one
' SELECT and runs it through a SqlDataAdapter. The SELECT may add a WHERE clause built from
' parameter names, a fixed single-ID filter, or an ORDER BY from OrderByTerm. Overloads without a
' connection argument open their own from Connection.PcsConnectionString for the one call; the
' others run on the caller's connection and, where given, its transaction. Failures other than
' thread aborts come back wrapped in an ApplicationException with the original as InnerException.
Partial Friend NotInheritable Class clsDbSaleProductRefunds

#Region "Fill Methods"
  ''' <summary>Fill the given DataSet with the rows in table "SaleProductRefunds" that match the given parameters</summary>
  ''' <param name="dsDataSet">DataSet to fill with records.</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      ' Each parameter becomes one equality test whose column name is the parameter name with '@'
      ' trimmed, so parameter names must match column names. For example, @SaleID and
      ' @SaleProductID give "[SaleID] = @SaleID AND [SaleProductID] = @SaleProductID".
      For Each spParam In aspParams
        ' The check runs before any SQL is sent. Because it is inside the Try, this
        ' ApplicationException is wrapped again by the general Catch below.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' With an empty ParamArray the list stays empty, no WHERE is added, and the whole table is
      ' read.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' The connection lives only for this call. Using disposes it even when Open or Fill throws,
      ' so a failure that skips the explicit Close still releases the connection.
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
          ' Thirty seconds; a slower query raises a timeout SqlException, which the general Catch
          ' wraps.
          cmCommand.CommandTimeout = 30
          ' The same parameter objects whose names were written into the WHERE text are attached
          ' here, so each placeholder finds its value by name.
          cmCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            ' Rows go into the DataTable named SaleProductRefunds, which is created if absent.
            ' Repeated calls append rows, unless that table has a primary key, in which case rows
            ' with matching keys are refreshed instead.
            daAdapter.Fill(dsDataSet, "SaleProductRefunds")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so a thread abort reaches the caller as itself, not disguised as a data
      ' error by the wrapper below.
      Throw
    Catch Ex As Exception
      ' Every other failure, including the missing-'@' check, is wrapped with the table name and
      ' the inner exception kept. The same message text is used by every overload here, so the
      ' stack trace shows which one failed.
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same equality filter as the parameter-based Fill, followed by a sort.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' ORDER BY must come after WHERE in SQL, so the sort is appended only once the filter text
      ' is complete.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      ' strOrderBy is appended as SQL text after the WHERE clause, so it must be a complete column
      ' list such as "[SaleID] DESC".
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            ' The sort applies to the rows as they arrive. If rows are appended to an existing
            ' table, the table as a whole is not reordered.
            daAdapter.Fill(dsDataSet, "SaleProductRefunds")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Builds the WHERE clause like Fill, but chooses the operator for each parameter from the
  ''' runtime type of its value.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String values are compared with LIKE, and no wildcards are added, so % or _ must already
        ' be in the value. For example, @RefundReason = "Damaged%" gives "[RefundReason] LIKE
        ' @RefundReason". Any other value, including Nothing or DBNull, is not a String and falls
        ' back to '='.
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            daAdapter.Fill(dsDataSet, "SaleProductRefunds")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Combines FillLike's LIKE-or-equals filter with FillSort's ORDER BY, which is appended after
  ''' the WHERE text.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' A numeric filter such as @SaleID = 5 takes the Else branch and gives "[SaleID] =
        ' @SaleID".
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            daAdapter.Fill(dsDataSet, "SaleProductRefunds")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Single-ID lookup with a fixed WHERE clause, so no parameter-name checks are needed. It returns
  ''' the rows whose SaleProductRefundID equals the argument.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intSaleProductRefundID As Integer)
    Try
      Dim strSql As String
      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
          cmCommand.CommandTimeout = 30
          ' AddWithValue infers an integer SQL type from the Integer argument. The name must match
          ' the @SaleProductRefundID placeholder written into strSql.
          cmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)
          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            daAdapter.Fill(dsDataSet, "SaleProductRefunds")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Single-ID lookup with a sort; the ORDER BY text is concatenated directly after the fixed WHERE
  ''' clause.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intSaleProductRefundID As Integer)
    Try
      Dim strSql As String
      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID ORDER BY " & OrderByTerm(strOrderBy)
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)
          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            daAdapter.Fill(dsDataSet, "SaleProductRefunds")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Reads the whole table over a connection the caller owns. Nothing here opens, closes or
  ''' disposes that connection.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
    Try
      Dim strSql As String
      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      ' No transaction is set on this command. If a local transaction is pending on scConnection,
      ' SqlClient refuses to run the command, so the stTransaction overloads are needed in that
      ' case.
      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
        cmCommand.CommandTimeout = 30
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          ' SqlDataAdapter.Fill opens a closed connection for the read and closes it again, and
          ' leaves an already open one open. Either way, the caller's connection is in the same
          ' state afterwards.
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Whole table, sorted, read over the caller's connection without a transaction.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
    Try
      Dim strSql As String
      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] ORDER BY " & OrderByTerm(strOrderBy)
      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
        cmCommand.CommandTimeout = 30
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Equality-filtered read over the caller's connection. The WHERE building and the '@' check are
  ''' the same as in the first Fill.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' A single @SaleProductID parameter gives " WHERE [SaleProductID] = @SaleProductID".
        strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
        cmCommand.CommandTimeout = 30
        ' The parameters are attached to a command bound to the caller's connection, which this
        ' method does not dispose.
        cmCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Equality filter plus sort over the caller's connection; as elsewhere, ORDER BY is added after
  ''' the WHERE text.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' LIKE-or-equals filter over the caller's connection, with the operator chosen from each value's
  ''' runtime type as in FillLike.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' LIKE-or-equals filter and sort over the caller's connection. The same ApplicationException
  ''' wrapping applies if the sort text or the filter is rejected by the server.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Single-ID lookup over the caller's connection with no transaction on the command.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intSaleProductRefundID As Integer)
    Try
      Dim strSql As String
      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"
      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Single-ID lookup with a sort over the caller's connection. The ID is a parameter, while the
  ''' sort text comes from OrderByTerm.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intSaleProductRefundID As Integer)
    Try
      Dim strSql As String
      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID ORDER BY " & OrderByTerm(strOrderBy)
      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Whole-table read enlisted in the caller's transaction, so it also sees changes that
  ''' transaction has made but not yet committed.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
    Try
      Dim strSql As String
      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      ' The transaction must belong to scConnection; SqlClient rejects a command whose transaction
      ' was started on another connection.
      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Whole table, sorted, inside the caller's transaction.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
    Try
      Dim strSql As String
      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] ORDER BY " & OrderByTerm(strOrderBy)
      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Equality-filtered read inside the caller's transaction; the WHERE building matches the other
  ''' parameter-based overloads.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' Both the connection and the transaction stay with the caller; only the command and adapter
      ' are disposed here.
      Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
          ' Any error here, including a transaction that is already finished, is wrapped by the
          ' Catch below. The transaction itself is left for the caller to commit or roll back.
          daAdapter.Fill(dsDataSet, "SaleProductRefunds")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbSaleProductRefunds.Fill: Error retrieving data from table ""SaleProductRefunds"": " & Ex.Message, Ex)
    End Try
  End Sub
#End Region

End Class
