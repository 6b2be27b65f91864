' Reads rows of the ProductType table into a DataSet and deletes rows from it, building each SQL
' statement as text plus SqlParameter objects. The Fill, FillSort, FillLike and FillLikeSort
' overloads share one select list. They differ in how the WHERE clause is formed (from caller
' parameters, from a single ID, or not at all), whether an ORDER BY checked by SafeOrderBy is
' appended, and whether the command joins a caller's transaction. Caller-supplied parameters
' become WHERE terms: the '@' is stripped from each parameter name, the rest is used as the column
' name, and the terms are joined with AND. Fill methods leave opening and closing the connection
' to SqlDataAdapter.Fill, while Delete either opens its own connection from
' Connection.PcsConnectionString or runs on one the caller has already opened. Each Fill and
' Delete method wraps failures in an ApplicationException that keeps the original as its inner
' exception, except ThreadAbortException.
Partial Friend NotInheritable Class clsDbProductType
#Region " FILL "

  ''' <summary>
  ''' Fill a DataTable with data from a database query.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' With no parameters the statement has no WHERE clause and every row of ProductType is loaded.
    ' Rows go into the "ProductType" table of the DataSet, which the adapter creates on first use;
    ' unless that table already has a primary key, calling again without clearing it appends the
    ' same rows a second time.
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

      ' Add search criteria
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' Each parameter name must start with '@' because the same name serves as the SQL
        ' placeholder and, once stripped, as the column name. One bad name throws before any SQL
        ' runs, and the Catch below wraps that exception again.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' Trim removes '@' from both ends, so "@fldProductTypeActive" yields
          ' "[fldProductTypeActive] = @fldProductTypeActive"; the text after the '@' must name a
          ' real column of ProductType or SQL Server rejects the query.
          acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next
      ' Terms are joined with AND, so @fldProductTypeActive and @fldProductTypeIsSubOp give "WHERE
      ' [fldProductTypeActive] = @fldProductTypeActive AND [fldProductTypeIsSubOp] =
      ' @fldProductTypeIsSubOp", and a row must match both to be loaded.
      If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

      ' The command is given no transaction, so it cannot run on a connection that holds a pending
      ' SqlTransaction; the overloads taking stTransaction cover that case.
      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)
        ' The timeout is in seconds; a query that runs longer raises a SqlException, which the
        ' Catch wraps.
        sqlcommand.CommandTimeout = 30
        ' The caller's parameter objects are attached to this command, so their values and types
        ' are what the server receives; a SqlParameter already held by another command's
        ' collection cannot be added here.
        sqlcommand.Parameters.AddRange(aspParams)
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, but leaves
        ' an already open connection open, so callers may pass either.
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown as it is, so it is not wrapped like the other errors
      ' below.
      Throw
    Catch ex As Exception
      ' Other failures, including the '@' check above, become an ApplicationException carrying the
      ' table name and the original message, with the original kept as InnerException.
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Builds the same filter as the parameter-array Fill, then appends a sort clause; both the '@'
  ''' check and the sort check run before any command exists.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

      ' Add search criteria
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next
      ' The WHERE text must be appended before the ORDER BY added next, because SQL requires that
      ' order. A sort text rejected by SafeOrderBy throws an ApplicationException, which the Catch
      ' wraps again.
      If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

      ' Add sort command
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlcommand.CommandTimeout = 30
        sqlcommand.Parameters.AddRange(aspParams)
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a DataTable with data from a database query.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Each string-valued parameter is compared with LIKE, so any wildcards must be in the caller's
    ' value: "@fldProductTypeDescription" set to "Bolt%" matches descriptions starting with
    ' "Bolt", while "Bolt" alone matches only that exact text.
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

      ' Add search criteria
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' The test looks at the value's runtime type, so a parameter whose Value is Nothing,
          ' DBNull or a number takes the equality branch even if its SqlDbType is a text type.
          If TypeOf spParam.Value Is String Then
            acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
          Else
            ' Non-string values keep plain equality; an Integer @fldProductTypeOrder of 3 gives
            ' "[fldProductTypeOrder] = @fldProductTypeOrder" and loads only rows whose order is 3.
            acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlcommand.CommandTimeout = 30
        sqlcommand.Parameters.AddRange(aspParams)
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Combines the LIKE handling of FillLike with the ORDER BY of FillSort; the sort text is checked
  ''' only after every filter parameter has passed its '@' check.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

      ' Add search criteria
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          If TypeOf spParam.Value Is String Then
            acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
          Else
            acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      ' An empty parameter list leaves no WHERE clause, so the whole table is loaded, still sorted
      ' by strOrderBy.
      If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

      ' Add sort command
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlcommand.CommandTimeout = 30
        sqlcommand.Parameters.AddRange(aspParams)
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub


  ''' <summary>
  ''' Fill a DataTable with data from a database query.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intfldProductTypeID As Integer)
    ' The single ID is bound through a fixed placeholder, so no caller-supplied name reaches the
    ' SQL text. An ID with no matching row adds nothing to the DataTable. Passing an Integer as
    ' the third argument selects this overload rather than the parameter-array one.
    Try
      Dim strSQL As String

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]" & _
       " WHERE [fldProductTypeID] = @fldProductTypeID"

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlcommand.CommandTimeout = 30
        ' Define Commmand Parameters and set values.
        sqlcommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

        ' AddWithValue above takes its SQL type from the Integer argument, so the placeholder is
        ' sent as an int.
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' The ORDER BY is concatenated into the same expression as the WHERE, so SafeOrderBy runs inside
  ''' the Try and a rejected sort text is wrapped like a query error.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intfldProductTypeID As Integer)
    Try
      Dim strSQL As String

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]" & _
       " WHERE [fldProductTypeID] = @fldProductTypeID ORDER BY " & SafeOrderBy(strOrderBy)

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlcommand.CommandTimeout = 30
        ' Define Commmand Parameters and set values.
        sqlcommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a DataTable with data from a database query in a transaction.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
    ' Loads every row with no filter through a command enlisted in stTransaction. The read can run
    ' on a connection with a pending transaction and sees rows that transaction has written but
    ' not yet committed.
    Try
      Dim strSQL As String

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

      ' SqlCommand requires its Transaction to be the pending transaction of this connection; a
      ' transaction from another connection makes execution fail, and that error is wrapped below.
      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        sqlcommand.CommandTimeout = 30

        ' A transaction needs an open connection, so the adapter finds it open and leaves it open
        ' afterwards.
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' There is no WHERE clause here, so the ORDER BY follows FROM directly.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
    Try
      Dim strSQL As String

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]" & _
       " ORDER BY " & SafeOrderBy(strOrderBy)

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        sqlcommand.CommandTimeout = 30

        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a DataTable with data from a database query in a transaction.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Builds its WHERE clause as the non-transactional parameter-array Fill does. A call with only
    ' (dsDataSet, scConnection, stTransaction) binds to the three-argument overload instead,
    ' because Visual Basic prefers a match that needs no ParamArray expansion; both produce the
    ' same unfiltered query.
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

      ' Add search criteria
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next
      If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

      ' The command carries both the transaction and the caller's parameters before the adapter
      ' executes it.
      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        sqlcommand.CommandTimeout = 30
        sqlcommand.Parameters.AddRange(aspParams)
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Transactional form of the parameter-array FillSort: the filter is built first, then the
  ''' validated sort is appended.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

      ' Add search criteria
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next
      ' Filtering comes before sorting, as in the non-transactional FillSort.
      If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

      ' Add sort command
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        sqlcommand.CommandTimeout = 30
        sqlcommand.Parameters.AddRange(aspParams)
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub


  ''' <summary>
  ''' Fill a DataTable with data from a database query in a transaction.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Transactional form of FillLike: string values become LIKE patterns that carry the caller's
    ' own wildcards, and all other values use equality.
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

      ' Add search criteria
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          If TypeOf spParam.Value Is String Then
            acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
          Else
            acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        sqlcommand.CommandTimeout = 30
        sqlcommand.Parameters.AddRange(aspParams)
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Transactional form of FillLikeSort; a bad parameter name is reported before the sort text is
  ''' checked.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

      ' Add search criteria
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          If TypeOf spParam.Value Is String Then
            acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
          Else
            acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      ' The WHERE terms are joined with AND before ORDER BY is added, so every LIKE or equality
      ' term must match.
      If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

      ' Add sort command
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        sqlcommand.CommandTimeout = 30
        sqlcommand.Parameters.AddRange(aspParams)
        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a DataTable with data from a database query in a transaction.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldProductTypeID As Integer)
    ' Reads one ID through the caller's transaction, so a ProductType row inserted earlier in the
    ' same uncommitted transaction can be loaded.
    Try
      Dim strSQL As String

      'Define the SQL statement to execute
      strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], " & _
       "[fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]" & _
       " WHERE [fldProductTypeID] = @fldProductTypeID"

      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        sqlcommand.CommandTimeout = 30
        ' Define Commmand Parameters and set values.
        sqlcommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

        Using sqldatadapter As New SqlClient.SqlDataAdapter(sqlcommand)

          ' Fill the DataTable
          sqldatadapter.Fill(dsDataSet, "ProductType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Checks that a sort expression only holds column names, brackets, commas and sort directions.
  ''' </summary>
  Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
    ' The sort text is spliced into the SQL, not passed as a parameter, so only column names,
    ' each with an optional ASC or DESC, get through. "[fldProductTypeOrder] DESC,
    ' fldProductTypeID" passes, while anything with a semicolon, hyphen, quote or parenthesis
    ' throws.
    If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      ' The rejected text is put into the message as given, and the throw happens before any
      ' command is created.
      Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
    End If
    ' A Nothing sort text skips the pattern check above and goes straight to OrderByTerm; each
    ' caller appends whatever OrderByTerm returns directly after " ORDER BY ".
    Return OrderByTerm(strOrderBy)
  End Function

#End Region
#Region " DELETE "

  ''' <summary>
  ''' Deletes a record from the table
  ''' </summary>
  Friend Shared Overloads Sub Delete(ByVal intfldProductTypeID As Integer)
    ' Opens a dedicated connection for this single statement, so it runs outside any transaction
    ' the caller holds and commits on its own. An ID with no matching row deletes nothing and
    ' raises no error, because the affected-row count from ExecuteNonQuery is discarded.
    Try
      Dim strSQL As String

      'Define the SQL statement to execute
      strSQL = "DELETE FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

      ' Connect to the Database
      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        ' ExecuteNonQuery needs an open connection and, unlike the data adapter, does not open
        ' one, so the connection is opened here.
        scConnection.Open()

        ' Create command
        Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)
          sqlcommand.CommandTimeout = 30
          ' Define Commmand Parameters and set values.
          sqlcommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

          ' Execute the SQL command
          sqlcommand.ExecuteNonQuery()
        End Using
        ' If anything above throws, this Close is skipped, but the Using block still disposes and
        ' so closes the connection.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a record from the table using a dynamic Where clause
  ''' </summary>
  Friend Shared Overloads Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' With no parameters, no WHERE clause is added and the statement removes every row of
    ' ProductType. With several parameters the terms are joined with AND, so only rows matching
    ' all of them are removed.
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "DELETE FROM [ProductType]"

      'Connect to the Database
      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        ' The connection is opened before the parameter names are checked, so a bad name throws
        ' while it is open; the Using block disposes it on the way out.
        scConnection.Open()

        ' Add search criteria
        For Each spParam As SqlClient.SqlParameter In aspParams
          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          Else
            ' Uses the same name-to-column mapping as the Fill methods: "@fldProductTypeActive"
            ' removes rows where [fldProductTypeActive] equals that parameter's value.
            acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
          End If
        Next
        If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

        ' Create command
        Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)
          sqlcommand.CommandTimeout = 30
          ' Add the Parameters array to the SqlCommand
          sqlcommand.Parameters.AddRange(aspParams)

          ' Execute the SQL command
          sqlcommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Delete a record from the table using an open connection.
  ''' </summary>
  Friend Shared Overloads Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldProductTypeID As Integer)
    ' Runs on the caller's connection, which must already be open because nothing here opens it,
    ' and leaves it open afterwards. The command has no transaction, so this cannot run on a
    ' connection with a pending SqlTransaction.
    Try
      Dim strSQL As String

      'Define the SQL statement to execute
      strSQL = "DELETE FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

      ' Create command
      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlcommand.CommandTimeout = 30
        ' Define Commmand Parameters and set values.
        sqlcommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

        ' Execute the SQL command
        sqlcommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Delete records from the table using an open connection and a dynamic Where clause.
  ''' </summary>
  Friend Shared Overloads Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Dynamic delete on the caller's already open connection; as with the other dynamic delete, an
    ' empty parameter list deletes the whole table.
    Try
      Dim strSQL As String
      Dim acolWhereParams As New List(Of String)

      'Define the SQL statement to execute
      strSQL = "DELETE FROM [ProductType]"

      ' Add search criteria
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' Every name is checked before the command is created, so one bad name leaves the table
        ' untouched.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          acolWhereParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next
      ' Terms are matched together; @fldProductTypeActive and @ProductExoGroupID delete only rows
      ' matching both values.
      If acolWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(acolWhereParams.ToArray, " AND ")

      ' Create command
      Using sqlcommand As New SqlClient.SqlCommand(strSQL, scConnection)

        ' Nothing here opens the connection, so a closed one makes ExecuteNonQuery throw
        ' InvalidOperationException, which the Catch wraps with the table name.
        sqlcommand.CommandTimeout = 30
        ' Add the Parameters array to the SqlCommand
        sqlcommand.Parameters.AddRange(aspParams)

        ' Execute the SQL command
        sqlcommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

End Class
