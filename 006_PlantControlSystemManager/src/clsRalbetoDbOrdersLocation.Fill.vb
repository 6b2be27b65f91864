Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation

#Region " Fill Methods "

#Region " Fill DataSet "

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with sorted data that meets given criteria.
  ''' </summary>
  ''' <remarks>
  '''   This method appends a WHERE clause to the SQL SELECT statement based on
  '''   provided SqlParameter objects using the LIKE clause when values are strings.
  ''' </remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

    ' Every failure here, including the validation errors below, leaves as an
    ' ApplicationException. Its message starts with "clsRalbetoDbOrdersLocation.Fill" and its
    ' InnerException holds the cause. ThreadAbortException is rethrown unwrapped.
    Try
      ' Check sort order and parameter names against the table columns.
      CheckOrderBy(strOrderBy)
      ' This must run before the loop below, because each parameter name is pasted into the SQL
      ' text as a column name.
      CheckParameters(aspParams)

      ' Initialise variables
      Dim sbSqlFillDataSetSelect As String
      ' Example: "@OrdersLocationDescription" = "Bay%" and "@OrdersLocationActive" = True, with
      ' strOrderBy "OrdersLocationID", give "... FROM [OrdersLocation] WHERE
      ' [OrdersLocationDescription] LIKE @OrdersLocationDescription AND [OrdersLocationActive] =
      ' @OrdersLocationActive ORDER BY OrdersLocationID".
      Dim asWhere As New List(Of String)

      ' Build SQL Select string.
      sbSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' If parameters, add WHERE clause.
      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        ' The name is used twice: without '@' as the column and with it as the placeholder. A name
        ' such as "OrdersLocationID" passes CheckParameters because Trim removes nothing, so this
        ' is where it is stopped.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Only a System.String value selects LIKE. Nothing, DBNull and SqlString values get "=".
        ' With DBNull, "=" matches no rows under the default ANSI_NULLS setting.
        If TypeOf spParam.Value Is String Then
          ' The caller supplies any wildcards. "Bay%" matches descriptions starting with "Bay",
          ' while "Bay" alone acts as an equality test. "_" and "[" in the value also act as
          ' pattern characters.
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Numbers and the Boolean active flag are compared exactly.
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE clause to cmd string
      If asWhere.Count > 0 Then sbSqlFillDataSetSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

      ' Add ORDER BY clause.
      sbSqlFillDataSetSelect &= " ORDER BY " & strOrderBy

      ' Open connection.
      Using cnRalbetoDatabase As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        ' The connection is opened explicitly, so the adapter leaves it open and the Using block
        ' closes it even if Fill throws.
        cnRalbetoDatabase.Open()

        ' Create SqlDataAdapter and SqlCommand.
        Using cmdSelect As New SqlClient.SqlCommand(sbSqlFillDataSetSelect, cnRalbetoDatabase)
          ' The timeout is 15 seconds, half the SqlCommand default of 30.
          cmdSelect.CommandTimeout = 15
          ' The parameters now belong to this command's collection, and a SqlParameter can sit in
          ' only one collection at a time. Pass fresh SqlParameter objects on each call.
          cmdSelect.Parameters.AddRange(aspParams)

          ' Create SqlDataAdapter and add SqlCommand to fill method.
          Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
            ' Fill dsDataSet with Select statement.
            daDatabase.Fill(dsDataSet, "OrdersLocation")
          End Using
          ' cmdSelect.Dispose() called by Using block
        End Using

        ' Dispose at End Using would close the connection anyway. Any exception above skips this
        ' line and relies on that.
        cnRalbetoDatabase.Close()
      End Using

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data for the OrdersLocationID.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intOrdersLocationID As Int32)

    ' An unknown ID adds no rows and raises no error. Rows land in the "OrdersLocation" table of
    ' dsDataSet, which is created if missing and appended to otherwise. If that table has a
    ' primary key, matching rows are updated instead of duplicated.
    Try
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] " & _
                                "FROM [OrdersLocation] " & _
                                "WHERE [OrdersLocationID] = @OrdersLocationID"

      ' Open connection.
      Using cnRalbetoDatabase As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        cnRalbetoDatabase.Open()

        ' Create SqlDataAdapter and SqlCommand.
        Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, cnRalbetoDatabase)
          cmdSelect.CommandTimeout = 15
          ' The Int32 value makes AddWithValue infer SqlDbType.Int.
          cmdSelect.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

          ' Create SqlDataAdapter and add SqlCommand to fill method.
          Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
            ' Fill dsDataSet with Select statement.
            daDatabase.Fill(dsDataSet, "OrdersLocation")
          End Using
          ' cmdSelect.Dispose() called by Using block
        End Using

        cnRalbetoDatabase.Close()
      End Using

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data for the OrdersLocationID.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intOrdersLocationID As Int32)

    ' CheckOrderBy must run before the string is built, because strOrderBy is concatenated after
    ' "ORDER BY".
    Try
      ' Check sort order against the table columns.
      CheckOrderBy(strOrderBy)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] " & _
                                "FROM [OrdersLocation] " & _
                                "WHERE [OrdersLocationID] = @OrdersLocationID " & _
                                "ORDER BY " & strOrderBy

      ' Open connection.
      Using cnRalbetoDatabase As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        cnRalbetoDatabase.Open()

        ' Create SqlDataAdapter and SqlCommand.
        Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, cnRalbetoDatabase)
          cmdSelect.CommandTimeout = 15
          cmdSelect.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

          ' Create SqlDataAdapter and add SqlCommand to fill method.
          Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
            ' Fill dsDataSet with Select statement.
            daDatabase.Fill(dsDataSet, "OrdersLocation")
          End Using
          ' cmdSelect.Dispose() called by Using block
        End Using

        cnRalbetoDatabase.Close()
      End Using

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with all rows from the data table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection)

    ' The caller owns scConnection. The adapter opens it if it is closed and closes it again
    ' afterwards, and leaves an already-open connection open. If a transaction is pending on the
    ' connection, use the overloads that take stTransaction, because SqlClient refuses a command
    ' without it.
    Try
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection)
        cmdSelect.CommandTimeout = 15

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with all rows from the data table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection)

    ' The same connection rules apply as in the unsorted overload. With no WHERE, this reads every
    ' row.
    Try
      ' Check sort order against the table columns.
      CheckOrderBy(strOrderBy)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] ORDER BY " & strOrderBy

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection)
        cmdSelect.CommandTimeout = 15

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data that meets given criteria.
  ''' </summary>
  ''' <remarks>
  '''   This method appends a WHERE clause to the SQL SELECT statement based on
  '''   provided SqlParameter objects.
  ''' </remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

    ' Every parameter is compared with "=", whatever its type, so a "%" in a string value is
    ' matched literally. An empty aspParams returns all rows.
    Try
      ' Check parameter names against the table columns.
      CheckParameters(aspParams)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String
      Dim asWhere As New List(Of String)

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' If parameters, add WHERE clause.
      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Unlike FillLike, a string value here needs an exact match.
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add WHERE clause to cmd string
      If asWhere.Count > 0 Then strSqlFillDataSetSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data that meets given criteria.
  ''' </summary>
  ''' <remarks>
  '''   This method appends a WHERE clause to the SQL SELECT statement based on
  '''   provided SqlParameter objects.
  ''' </remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

    ' This is the sorted form of the equality filter. Both checks run before any SQL text is
    ' built.
    Try
      ' Check sort order and parameter names against the table columns.
      CheckOrderBy(strOrderBy)
      CheckParameters(aspParams)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String
      Dim asWhere As New List(Of String)

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' If parameters, add WHERE clause.
      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add WHERE clause to cmd string
      If asWhere.Count > 0 Then strSqlFillDataSetSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

      ' Add ORDER BY clause.
      strSqlFillDataSetSelect &= " ORDER BY " & strOrderBy

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data that meets given criteria.
  ''' </summary>
  ''' <remarks>
  '''   This method appends a WHERE clause to the SQL SELECT statement based on
  '''   provided SqlParameter objects using the LIKE clause when values are strings.
  ''' </remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

    ' The connection rules are as for the other scConnection overloads. String values match with
    ' LIKE, other values with "=".
    Try
      ' Check parameter names against the table columns.
      CheckParameters(aspParams)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String
      Dim asWhere As New List(Of String)

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' If parameters, add WHERE clause.
      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE clause to cmd string
      If asWhere.Count > 0 Then strSqlFillDataSetSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data that meets given criteria.
  ''' </summary>
  ''' <remarks>
  '''   This method appends a WHERE clause to the SQL SELECT statement based on
  '''   provided SqlParameter objects using the LIKE clause when values are strings.
  ''' </remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

    ' Both checks run first because strOrderBy and the parameter names both end up in the SQL
    ' text.
    Try
      ' Check sort order and parameter names against the table columns.
      CheckOrderBy(strOrderBy)
      CheckParameters(aspParams)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String
      Dim asWhere As New List(Of String)

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' If parameters, add WHERE clause.
      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE clause to cmd string
      If asWhere.Count > 0 Then strSqlFillDataSetSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

      ' Add ORDER BY clause.
      strSqlFillDataSetSelect &= " ORDER BY " & strOrderBy

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data for the OrdersLocationID.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intOrdersLocationID As Int32)

    ' The caller owns scConnection; it is opened by the adapter only if closed. An unknown ID adds
    ' no rows.
    Try
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] " & _
                                "FROM [OrdersLocation] " & _
                                "WHERE [OrdersLocationID] = @OrdersLocationID"

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data for the OrdersLocationID.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intOrdersLocationID As Int32)

    ' The WHERE on a single ID comes before the ORDER BY, and the sort list is still validated.
    Try
      ' Check sort order against the table columns.
      CheckOrderBy(strOrderBy)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] " & _
                                "FROM [OrdersLocation] " & _
                                "WHERE [OrdersLocationID] = @OrdersLocationID " & _
                                "ORDER BY " & strOrderBy

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with all rows from the data table within a transaction.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)

    ' stTransaction must be the transaction open on scConnection. SqlClient rejects a command
    ' whose transaction is missing or belongs to another connection. Rows read here include the
    ' transaction's own uncommitted changes.
    Try
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection, stTransaction)
        ' Both the connection and the transaction come from the caller; neither is committed or
        ' closed here.
        cmdSelect.CommandTimeout = 15

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with all rows from the data table within a transaction.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)

    Try
      ' Check sort order against the table columns.
      CheckOrderBy(strOrderBy)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] ORDER BY " & strOrderBy

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data that meets given criteria found within a transaction.
  ''' </summary>
  ''' <remarks>
  '''   This method appends a WHERE clause to the SQL SELECT statement based on
  '''   provided SqlParameter objects.
  ''' </remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

    ' Every value is compared with "=", inside the caller's transaction. An empty aspParams
    ' returns all rows.
    Try
      ' Check parameter names against the table columns.
      CheckParameters(aspParams)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String
      Dim asWhere As New List(Of String)

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' If parameters, add WHERE clause.
      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add WHERE clause to cmd string
      If asWhere.Count > 0 Then strSqlFillDataSetSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data that meets given criteria found within a transaction.
  ''' </summary>
  ''' <remarks>
  '''   This method appends a WHERE clause to the SQL SELECT statement based on
  '''   provided SqlParameter objects.
  ''' </remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

    ' Sorted equality filter within a transaction; both checks run before the SQL text is built.
    Try
      ' Check sort order and parameter names against the table columns.
      CheckOrderBy(strOrderBy)
      CheckParameters(aspParams)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String
      Dim asWhere As New List(Of String)

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' If parameters, add WHERE clause.
      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add WHERE clause to cmd string
      If asWhere.Count > 0 Then strSqlFillDataSetSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

      ' Add ORDER BY clause.
      strSqlFillDataSetSelect &= " ORDER BY " & strOrderBy

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data that meets given criteria found within a transaction.
  ''' </summary>
  ''' <remarks>
  '''   This method appends a WHERE clause to the SQL SELECT statement based on
  '''   provided SqlParameter objects using the LIKE clause when values are strings.
  ''' </remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

    ' String values match with LIKE inside the caller's transaction; the caller supplies any
    ' wildcards.
    Try
      ' Check parameter names against the table columns.
      CheckParameters(aspParams)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String
      Dim asWhere As New List(Of String)

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' If parameters, add WHERE clause.
      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE clause to cmd string
      If asWhere.Count > 0 Then strSqlFillDataSetSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills dsDataSet with data that meets given criteria found within a transaction.
  ''' </summary>
  ''' <remarks>
  '''   This method appends a WHERE clause to the SQL SELECT statement based on
  '''   provided SqlParameter objects using the LIKE clause when values are strings.
  ''' </remarks>
  ''' --------------------------------------------------------------------------------
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

    ' Sorted LIKE filter within a transaction; the order list and parameter names are both checked
    ' first.
    Try
      ' Check sort order and parameter names against the table columns.
      CheckOrderBy(strOrderBy)
      CheckParameters(aspParams)
      ' Initialise variables
      Dim strSqlFillDataSetSelect As String
      Dim asWhere As New List(Of String)

      ' Build SQL Select string.
      strSqlFillDataSetSelect = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

      ' If parameters, add WHERE clause.
      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE clause to cmd string
      If asWhere.Count > 0 Then strSqlFillDataSetSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

      ' Add ORDER BY clause.
      strSqlFillDataSetSelect &= " ORDER BY " & strOrderBy

      ' Create SqlDataAdapter and SqlCommand.
      Using cmdSelect As New SqlClient.SqlCommand(strSqlFillDataSetSelect, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        ' Create SqlDataAdapter and add SqlCommand to fill method.
        Using daDatabase As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Fill dsDataSet with Select statement.
          daDatabase.Fill(dsDataSet, "OrdersLocation")
        End Using
      End Using

      ' cmdSelect.Dispose called by Using block.

    Catch eEx As System.Threading.ThreadAbortException
      ' SmartAssembly: Do not report exception.
      Throw
    Catch ex As Exception
      ' SmartAssembly: Throw handled CustomException.
      Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

  ''' <summary>
  ''' This is the whitelist for filter and sort names. Keep it in step with the SELECT column list,
  ''' or a new column can be selected but not filtered or sorted on.
  ''' </summary>
  Private Shared ReadOnly asTableColumns() As String = {"OrdersLocationID", "OrdersLocationDescription", "OrdersLocationActive"}

  ''' <summary>
  ''' A Nothing name matches no column and returns False.
  ''' </summary>
  Private Shared Function IsTableColumn(ByVal strName As String) As Boolean
    For Each strColumn As String In asTableColumns
      ' The comparison is ordinal and case-insensitive, so "ordersLocationid" is accepted here.
      If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then Return True
    Next
    Return False
  End Function

  ''' <summary>
  ''' Each parameter name becomes a column name in the WHERE text, so the name without its '@'
  ''' characters must be in asTableColumns. An empty array passes, and the caller then gets no WHERE
  ''' clause and every row.
  ''' </summary>
  Private Shared Sub CheckParameters(ByVal aspParams() As System.Data.SqlClient.SqlParameter)
    For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
      ' Trim removes '@' from both ends, so "@OrdersLocationID" and "OrdersLocationID" both pass
      ' here. The leading-'@' rule is enforced later, in the Fill loop.
      If Not IsTableColumn(spParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Parameter name does not match a column. Parameter: " & spParam.ParameterName)
    Next
  End Sub

  ''' <summary>
  ''' strOrderBy is pasted into the SQL text unchanged, so this check limits it to a plain sort
  ''' list. Items are comma-separated. Each is a known column, optionally bracketed or prefixed with
  ''' "OrdersLocation.", optionally followed by ASC or DESC. For example
  ''' "[OrdersLocationDescription] DESC, OrdersLocationID" passes, while "OrdersLocationID DESC,"
  ''' fails on its empty last item.
  ''' </summary>
  Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
    ' Nothing, empty and whitespace-only strings are refused, so the Sort overloads always emit an
    ' ORDER BY.
    If strOrderBy Is Nothing OrElse strOrderBy.Trim.Length = 0 Then Throw New ApplicationException("ORDER BY clause is empty.")

    ' Items are split on every comma. No name in asTableColumns contains one.
    For Each strItem As String In strOrderBy.Split(","c)
      ' Any whitespace separates tokens, so a line break between a column and DESC is accepted.
      ' RemoveEmptyEntries drops repeated spaces.
      Dim asParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      ' One token is a column; two are a column and a direction. Three or more, such as
      ' "OrdersLocationID DESC X", fail. So does the empty item left by a doubled or trailing
      ' comma.
      Dim blnValid As Boolean = asParts.Length >= 1 AndAlso asParts.Length <= 2

      If blnValid Then
        ' All brackets are removed, not just the outer pair, so
        ' "[OrdersLocation].[OrdersLocationID]" becomes "OrdersLocation.OrdersLocationID" before
        ' the prefix check.
        Dim strColumn As String = asParts(0).Replace("[", "").Replace("]", "")
        ' Only the bare table name is accepted as a prefix. "dbo.OrdersLocation.OrdersLocationID"
        ' keeps its schema part and fails the column check.
        If strColumn.StartsWith("OrdersLocation.", StringComparison.OrdinalIgnoreCase) Then strColumn = strColumn.Substring("OrdersLocation.".Length)
        blnValid = IsTableColumn(strColumn)
      End If

      If blnValid AndAlso asParts.Length = 2 Then
        ' ASC and DESC are accepted in any case. Any other word after the column, such as COLLATE,
        ' is rejected.
        blnValid = String.Equals(asParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(asParts(1), "DESC", StringComparison.OrdinalIgnoreCase)
      End If

      ' The message quotes the whole clause, not just the item that failed.
      If Not blnValid Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    Next
  End Sub

#End Region

End Class
