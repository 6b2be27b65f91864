Partial Friend NotInheritable Class clsDbPosTillCountDenominations

#Region "Public data retrieval code"
  ''' -----------------------------------------------------------------------------
  ''' <summary>Returns a dataset containing data from the PosTillCountDenominations table.</summary>
  ''' <param name="scConnection">The SqlConnection to use.</param>
  ''' <param name="intDenominationID">The DenominationID to use with the WHERE clause.</param>
  ''' <remarks>
  ''' A dataset is returned with a single PosTillCountDenominations table. The = operator is used
  ''' in the WHERE clause.  The records are returned in database sort order.
  ''' </remarks>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  '''  -----------------------------------------------------------------------------
  Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intDenominationID As Integer) As clsDsPosTillCountDenominations
    Try
      ' Row order is not fixed because there is no ORDER BY. SQL Server may return matching rows
      ' in any order, and that order may differ between runs.
      Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations] " & _
        "WHERE [DenominationID] = @DenominationID"
      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
        ' The timeout is 30 seconds. A query that runs longer raises a SqlException, which the
        ' generic Catch below wraps.
        cmdRecords.CommandTimeout = 30
        ' AddWithValue infers the parameter type from the Integer argument, so @DenominationID is
        ' sent as int.
        cmdRecords.Parameters.AddWithValue("@DenominationID", intDenominationID)
        ' Fill opens the connection if it is closed and closes it again afterwards. An already
        ' open connection is left open.
        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          ' A new typed dataset is created on every call. The caller owns it, and no rows are
          ' shared between calls.
          GetDataSet = New clsDsPosTillCountDenominations()
          ' The table name must match the typed dataset's table. Otherwise Fill adds a separate
          ' untyped table and the typed one stays empty. No match gives an empty table, not an
          ' error.
          daRecords.Fill(GetDataSet, "PosTillCountDenominations")
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      ' This Catch must stay above the generic one. A thread abort then propagates unwrapped
      ' instead of being turned into an ApplicationException.
      Throw
    Catch exError As System.Exception
      ' Any other failure is rethrown as ApplicationException. The message is prefixed with the
      ' method and table, and the original exception is kept as InnerException.
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Returns a dataset containing data from the PosTillCountDenominations table.</summary>
  ''' <param name="strOrderBy">The ORDER BY clause.</param>
  ''' <param name="scConnection">The SqlConnection to use.</param>
  ''' <param name="intDenominationID">The DenominationID to use with the WHERE clause.</param>
  ''' <remarks>
  ''' A dataset is returned with a single PosTillCountDenominations table. The = operator is used
  ''' in the WHERE clause.  The records are returned in the user-specified order.
  ''' </remarks>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  '''  -----------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intDenominationID As Integer) As clsDsPosTillCountDenominations
    Try
      ' The clause is checked before it is added to the SQL text. Only comma-separated column
      ' names with optional ASC or DESC get through. A Nothing or empty clause is rejected. This
      ' throw is inside the Try, so the generic Catch wraps it again and callers see it as the
      ' InnerException.
      If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      ' ORDER BY must come after the WHERE clause. The clause is appended as raw text, so it
      ' cannot be passed as a parameter.
      Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations] " & _
        "WHERE [DenominationID] = @DenominationID " & _
        "ORDER BY " & strOrderBy
      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
        cmdRecords.CommandTimeout = 30
        cmdRecords.Parameters.AddWithValue("@DenominationID", intDenominationID)
        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          GetDataSetSort = New clsDsPosTillCountDenominations()
          daRecords.Fill(GetDataSetSort, "PosTillCountDenominations")
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Returns a dataset containing data from the PosTillCountDenominations table.</summary>
  ''' <param name="scConnection">The SqlConnection to use.</param>
  ''' <param name="intDenominationID">The DenominationID to use with the WHERE clause.</param>
  ''' <remarks>
  ''' A dataset is returned with a single PosTillCountDenominations table. The = operator is used
  ''' in the WHERE clause.  The records are returned in database sort order.
  ''' </remarks>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  '''  -----------------------------------------------------------------------------
  Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intDenominationID As Integer) As clsDsPosTillCountDenominations
    Try
      ' This runs the same query as GetDataSet. The two differ only in the method name in the
      ' error message.
      Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations] " & _
        "WHERE [DenominationID] = @DenominationID"
      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
        cmdRecords.CommandTimeout = 30
        cmdRecords.Parameters.AddWithValue("@DenominationID", intDenominationID)
        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          GetRecord = New clsDsPosTillCountDenominations()
          daRecords.Fill(GetRecord, "PosTillCountDenominations")
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetRecord: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Retrieves a dataset containing data from the PosTillCountDenominations table matching the parameters.</summary>
  ''' <param name="scConnection">The connection to use.</param>
  ''' <param name="aspParams">Optional list of parameters.</param>
  ''' <returns>The filled typed DataSet.</returns>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  ''' <remarks>The = operator is used in the WHERE clause.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosTillCountDenominations
    Try
      Dim strSQL As String
      Dim astrWhere As New System.Collections.Generic.List(Of String)
      Dim spParameter As System.Data.SqlClient.SqlParameter
      strSQL = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"
      ' An empty parameter list adds no WHERE clause, so every row in the table is returned. A
      ' Nothing element throws NullReferenceException, which is wrapped below.
      For Each spParameter In aspParams
        ' The column name is derived from the parameter name, so the leading '@' is required.
        ' Without it, the text after "] = " would not be a valid parameter reference.
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        ' Each parameter name doubles as the column name. For example, "@SortIndex" gives
        ' "[SortIndex] = @SortIndex". A name that matches no column fails when the query runs on
        ' the server.
        astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] = ", spParameter.ParameterName))
      Next
      ' Every condition must hold. For example, @Name and @Value give "... FROM
      ' [PosTillCountDenominations] WHERE [Name] = @Name AND [Value] = @Value".
      If astrWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(astrWhere.ToArray(), " AND "))
      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
        cmdRecords.CommandTimeout = 30
        ' The caller's SqlParameter objects are attached to this command, not copied. An instance
        ' already held by another command's collection makes AddRange throw, so each call needs
        ' its own instances.
        cmdRecords.Parameters.AddRange(aspParams)
        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          GetRecord = New clsDsPosTillCountDenominations()
          daRecords.Fill(GetRecord, "PosTillCountDenominations")
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetRecord: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Retrieves a dataset containing data from the PosTillCountDenominations table matching the parameters.</summary>
  ''' <param name="scConnection">The connection to use.</param>
  ''' <param name="aspParams">Optional list of parameters.</param>
  ''' <returns>The filled typed DataSet.</returns>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  ''' <remarks>The LIKE operator is used in the WHERE clause.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosTillCountDenominations
    Try
      Dim strSQL As String
      Dim astrWhere As New System.Collections.Generic.List(Of String)
      Dim spParameter As System.Data.SqlClient.SqlParameter
      strSQL = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"
      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        ' Only String values use LIKE, so % and _ in the value act as wildcards. For example, "5%"
        ' matches every name starting with 5. All other values, including numbers, use =. A DBNull
        ' value yields "= @x", which matches no rows under the default ANSI_NULLS setting.
        If TypeOf spParameter.Value Is String Then
          astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", spParameter.ParameterName))
        Else
          astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] = ", spParameter.ParameterName))
        End If
      Next
      If astrWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(astrWhere.ToArray(), " AND "))
      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
        cmdRecords.CommandTimeout = 30
        cmdRecords.Parameters.AddRange(aspParams)
        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          GetRecordLike = New clsDsPosTillCountDenominations()
          daRecords.Fill(GetRecordLike, "PosTillCountDenominations")
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetRecord: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates and fills a new clsDrPosTillCountDenominations from the PosTillCountDenominations table.
  ''' </summary>
  ''' <param name="scConnection">The connection to use.  This command does not open
  ''' or close the connection.</param>
  ''' <param name="stTransaction">The transaction to use, or null.</param>
  ''' <returns>The retrieved clsDrPosTillCountDenominations, or null if not found.</returns>
  ''' <exception cref="System.ApplicationException">if an error occurs</exception>
  ''' -----------------------------------------------------------------------------
  Friend Shared Overloads Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations
    ' This stays Nothing when no row is found. Callers get Nothing rather than an exception for an
    ' empty result.
    Dim drData As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations = Nothing

    Try
      Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"
      ' The transaction may be Nothing. If the connection has an open local transaction,
      ' SqlCommand requires that same transaction here, or the query throws
      ' InvalidOperationException.
      Using cmdRecord As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecord.CommandTimeout = 30
        Using daDataSet As New System.Data.SqlClient.SqlDataAdapter(cmdRecord)
          ' The typed table is filled directly, so the row can be cast to the typed row class
          ' below.
          Using dtData As New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
            ' With no WHERE clause, this reads the whole table just to return one row.
            daDataSet.Fill(dtData)
            ' Only the first row is kept and any further rows are dropped. There is no ORDER BY,
            ' so which row comes first is not fixed.
            If (dtData.Rows.Count > 0) Then
              drData = CType(dtData.Rows(0), clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
            End If
          End Using
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try

    Return drData
  End Function


  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates and fills a new clsDrPosTillCountDenominations from the PosTillCountDenominations table matching the parameters.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to connect to the database.
  ''' The Connection is not opened or closed by this code.</param>
  ''' <param name="stTransaction">The transaction to use.</param>
  ''' <param name="aspParams">Optional list of SqlParameters.</param>
  ''' <returns>The retrieved clsDrPosTillCountDenominations, or null if not found.</returns>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  ''' <remarks>The = operator is used in the WHERE clause.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Overloads Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations
    ' This stays Nothing when no row matches the filter.
    Dim drData As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations = Nothing

    Try
      Dim strSQL As String
      Dim astrWhere As New System.Collections.Generic.List(Of String)
      Dim spParameter As System.Data.SqlClient.SqlParameter
      strSQL = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"
      ' An empty parameter list means no filter. The first row of the whole table is then
      ' returned.
      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        ' The parameter name becomes the column name, as in GetRecord. "@Name" gives "[Name] =
        ' @Name".
        astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] = ", spParameter.ParameterName))
      Next
      If astrWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(astrWhere.ToArray(), " AND "))
      Using cmdRecord As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecord.CommandTimeout = 30
        ' The parameters are attached to this command's collection, so each call needs fresh
        ' SqlParameter instances.
        cmdRecord.Parameters.AddRange(aspParams)
        Using daDataSet As New System.Data.SqlClient.SqlDataAdapter(cmdRecord)
          Using dtData As New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
            daDataSet.Fill(dtData)
            If (dtData.Rows.Count > 0) Then
              ' Only the first matching row is returned. Other matches are dropped, and their
              ' order is not fixed.
              drData = CType(dtData.Rows(0), clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
            End If
          End Using
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try

    Return drData
  End Function


  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates and fills a new clsDrPosTillCountDenominations from the PosTillCountDenominations table matching the parameters.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to connect to the database.
  ''' The Connection is not opened or closed by this code.</param>
  ''' <param name="stTransaction">The transaction to use.</param>
  ''' <param name="aspParams">Optional list of SqlParameters.</param>
  ''' <returns>The retrieved clsDrPosTillCountDenominations, or null if not found.</returns>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  ''' <remarks>The LIKE operator is used in the WHERE clause.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations
    Dim drData As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations = Nothing

    Try
      Dim strSQL As String
      Dim astrWhere As New System.Collections.Generic.List(Of String)
      Dim spParameter As System.Data.SqlClient.SqlParameter
      strSQL = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"
      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        ' String values are matched with LIKE, so a pattern can match several rows. Only the first
        ' one is returned below.
        If TypeOf spParameter.Value Is String Then
          astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", spParameter.ParameterName))
        Else
          astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] = ", spParameter.ParameterName))
        End If
      Next
      If astrWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(astrWhere.ToArray(), " AND "))
      Using cmdRecord As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecord.CommandTimeout = 30
        cmdRecord.Parameters.AddRange(aspParams)
        Using daDataSet As New System.Data.SqlClient.SqlDataAdapter(cmdRecord)
          Using dtData As New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
            daDataSet.Fill(dtData)
            If (dtData.Rows.Count > 0) Then
              ' With LIKE, this is the first of possibly many matches, in no fixed order.
              drData = CType(dtData.Rows(0), clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
            End If
          End Using
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try

    Return drData
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates and fills a new clsDrPosTillCountDenominations from the PosTillCountDenominations table.
  ''' </summary>
  ''' <param name="scConnection">The connection to use.  This command does not open
  ''' or close the connection.</param>
  ''' <param name="stTransaction">The transaction to use, or null.</param>
  ''' <param name="intDenominationID">The DenominationID to use.</param>
  ''' <returns>The retrieved clsDrPosTillCountDenominations, or null if not found.</returns>
  ''' <exception cref="System.ApplicationException">if an error occurs</exception>
  ''' -----------------------------------------------------------------------------
  Friend Shared Overloads Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal intDenominationID As Integer) As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations
    Dim drData As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations = Nothing

    Try
      Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations] " & _
        "WHERE [DenominationID] = @DenominationID"
      ' The ID is an equality filter, so at most the rows with that DenominationID are read.
      Using cmdRecord As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecord.CommandTimeout = 30
        cmdRecord.Parameters.AddWithValue("@DenominationID", intDenominationID)
        Using daDataSet As New System.Data.SqlClient.SqlDataAdapter(cmdRecord)
          Using dtData As New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
            daDataSet.Fill(dtData)
            ' Zero rows leaves drData as Nothing. The caller must check for Nothing before using
            ' the result.
            If (dtData.Rows.Count > 0) Then
              drData = CType(dtData.Rows(0), clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
            End If
          End Using
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try

    Return drData
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Returns all records from the PosTillCountDenominations table.  An empty DataTable is
  ''' returned if no records are found.
  ''' </summary>
  ''' <param name="scConnection">The connection to use.  This command does not open
  ''' or close the connection.</param>
  ''' <param name="stTransaction">The transaction to use, or null.</param>
  ''' <returns>A clsDtPosTillCountDenominations containing the data.</returns>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  ''' -----------------------------------------------------------------------------
  Friend Shared Overloads Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbPosTillCountDenominations.clsDtPosTillCountDenominations
    Try
      Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"
      ' This method, unlike the DataSet methods, takes a transaction. It can therefore be used on
      ' a connection with an open local transaction.
      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecords.CommandTimeout = 30
        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          ' A new typed table is created on every call. No rows gives an empty table, not Nothing.
          GetDataTable = New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
          daRecords.Fill(GetDataTable)
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Returns all records from the PosTillCountDenominations table in the specified order.  An empty DataTable is
  ''' returned if no records are found.
  ''' </summary>
  ''' <param name="strOrderBy">The ORDER BY clause.</param>
  ''' <param name="scConnection">The connection to use.  This command does not open
  ''' or close the connection.</param>
  ''' <param name="stTransaction">The transaction to use, or null.</param>
  ''' <returns>A populated clsDtPosTillCountDenominations if successful.</returns>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  ''' -----------------------------------------------------------------------------
  Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbPosTillCountDenominations.clsDtPosTillCountDenominations
    Try
      ' A Nothing, empty or non-column clause throws before any SQL is built. The generic Catch
      ' below then wraps that exception.
      If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations] " & _
        "ORDER BY " & strOrderBy
      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecords.CommandTimeout = 30
        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          GetDataTableSort = New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
          daRecords.Fill(GetDataTableSort)
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Returns the records from the PosTillCountDenominations table matching the parameters.  An empty DataTable is
  ''' returned if no records are found.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to connect to the database.
  ''' The Connection is not opened or closed by this code.</param>
  ''' <param name="stTransaction">The transaction to use.</param>
  ''' <param name="aspParams">Optional list of SqlParameters.</param>
  ''' <returns>A populated clsDtPosTillCountDenominations if successful.</returns>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  ''' <remarks>The = operator is used in the WHERE clause.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Overloads Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosTillCountDenominations.clsDtPosTillCountDenominations
    Try
      Dim strSQL As String
      Dim astrWhere As New System.Collections.Generic.List(Of String)
      Dim spParameter As System.Data.SqlClient.SqlParameter
      strSQL = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"
      ' An empty parameter list gives no WHERE clause and returns every row.
      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        ' Conditions use = for every type, including strings, so % and _ in a string are matched
        ' literally.
        astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] = ", spParameter.ParameterName))
      Next
      If astrWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(astrWhere.ToArray(), " AND "))
      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecords.CommandTimeout = 30
        ' The same SqlParameter instances are attached here, so they must not belong to another
        ' command.
        cmdRecords.Parameters.AddRange(aspParams)
        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          GetDataTable = New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
          daRecords.Fill(GetDataTable)
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Returns the records from the PosTillCountDenominations table matching the parameters in the specified order.  An empty DataTable is
  ''' returned if no records are found.
  ''' </summary>
  ''' <param name="strOrderBy">The ORDER BY clause.</param>
  ''' <param name="scConnection">The SqlConnection to use to connect to the database.
  ''' The Connection is not opened or closed by this code.</param>
  ''' <param name="stTransaction">The transaction to use.</param>
  ''' <param name="aspParams">Optional list of SqlParameters.</param>
  ''' <returns>A populated clsDtPosTillCountDenominations if successful.</returns>
  ''' <exception type="ApplicationException">if an error occurs.</exception>
  ''' <remarks>The = operator is used in the WHERE clause.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosTillCountDenominations.clsDtPosTillCountDenominations
    Try
      Dim strSQL As String
      Dim astrWhere As New System.Collections.Generic.List(Of String)
      Dim spParameter As System.Data.SqlClient.SqlParameter
      strSQL = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"
      ' The parameters are validated and turned into conditions before the ORDER BY check. A
      ' missing '@' is therefore reported ahead of a bad clause.
      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] = ", spParameter.ParameterName))
      Next
      If astrWhere.Count > 0 Then strSQL = String.Concat(strSQL, " WHERE ", Join(astrWhere.ToArray(), " AND "))
      ' The ORDER BY check runs after the WHERE clause is built but before any command is created.
      If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      ' ORDER BY must follow WHERE. For example: "... WHERE [Value] = @Value ORDER BY [SortIndex]
      ' ASC".
      strSQL = String.Concat(strSQL, " ORDER BY ", strOrderBy)
      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecords.CommandTimeout = 30
        cmdRecords.Parameters.AddRange(aspParams)
        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          GetDataTableSort = New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
          daRecords.Fill(GetDataTableSort)
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <param name="scConnection">The connection to use.  This command does not open
  ''' or close the connection.</param>
  ''' <param name="stTransaction">The transaction to use, or null.</param>
  ''' <param name="aspParams">The parameters to filter on.</param>
  ''' <returns>A populated clsDtPosTillCountDenominations.</returns>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataTableLike( _
      ByVal scConnection As System.Data.SqlClient.SqlConnection, _
      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
      ) As clsDbPosTillCountDenominations.clsDtPosTillCountDenominations
    Try
      Dim strSQL As String
      Dim astrWhere As New System.Collections.Generic.List(Of String)
      Dim spParameter As System.Data.SqlClient.SqlParameter

      '-- build the select clause
      strSQL = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"

      '-- build the where clause
      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If

        ' LIKE is chosen per parameter from the runtime type of Value. Strings may carry % and _
        ' wildcards, and everything else uses =.
        If TypeOf spParameter.Value Is String Then
          astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", spParameter.ParameterName))
        Else
          astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] = ", spParameter.ParameterName))
        End If
      Next

      '-- finally, built the full SQL statement
      If astrWhere.Count > 0 Then
        ' Conditions are joined with AND, so a row must satisfy every parameter. An empty list
        ' leaves the query unfiltered.
        strSQL = String.Concat(strSQL, " WHERE ", Join(astrWhere.ToArray(), " AND "))
      End If

      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecords.CommandTimeout = 30
        ' The caller's parameters are attached to this command, and the names in the WHERE text
        ' must match them exactly.
        cmdRecords.Parameters.AddRange(aspParams)

        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          GetDataTableLike = New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
          daRecords.Fill(GetDataTableLike)
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <param name="strOrderBy">The ORDER BY clause.</param>
  ''' <param name="scConnection">The connection to use.  This command does not open
  ''' or close the connection.</param>
  ''' <param name="stTransaction">The transaction to use, or null.</param>
  ''' <param name="aspParams">The parameters to filter on.</param>
  ''' <returns>A populated clsDtPosTillCountDenominations.</returns>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataTableLikeSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As System.Data.SqlClient.SqlConnection, _
      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
      ) As clsDbPosTillCountDenominations.clsDtPosTillCountDenominations
    Try
      Dim strSQL As String
      Dim astrWhere As New System.Collections.Generic.List(Of String)
      Dim spParameter As System.Data.SqlClient.SqlParameter

      '-- build the select clause
      strSQL = "SELECT [DenominationID], [Name], [Value], [SortIndex] " & _
        "FROM [PosTillCountDenominations]"

      '-- build the where clause
      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If

        If TypeOf spParameter.Value Is String Then
          ' Only String values use LIKE. For example, "@Name" with "%note%" gives "[Name] LIKE
          ' @Name".
          astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", spParameter.ParameterName))
        Else
          astrWhere.Add(String.Concat("[", spParameter.ParameterName.Trim(New Char() {"@"c}), "] = ", spParameter.ParameterName))
        End If
      Next

      '-- finally, built the full SQL statement
      If astrWhere.Count > 0 Then
        strSQL = String.Concat(strSQL, " WHERE ", Join(astrWhere.ToArray(), " AND "))
      End If

      ' The check runs after the parameter loop, so parameter-name errors are raised first.
      If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      ' The clause is appended last, after any WHERE clause, as raw text that has just been
      ' checked.
      strSQL = String.Concat(strSQL, " ORDER BY ", strOrderBy)

      Using cmdRecords As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdRecords.CommandTimeout = 30
        cmdRecords.Parameters.AddRange(aspParams)

        Using daRecords As New System.Data.SqlClient.SqlDataAdapter(cmdRecords)
          GetDataTableLikeSort = New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations()
          daRecords.Fill(GetDataTableLikeSort)
        End Using
      End Using
    Catch exError As System.Threading.ThreadAbortException
      Throw
    Catch exError As System.Exception
      Throw New System.ApplicationException(String.Concat("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": ", exError.Message), exError)
    End Try
  End Function
#End Region

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Checks that an ORDER BY clause holds only column names, each optionally followed by ASC or DESC.
  ''' </summary>
  ''' <param name="strOrderBy">The ORDER BY clause.</param>
  ''' <returns>True if the clause is safe to use.</returns>
  ''' -----------------------------------------------------------------------------
  Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
    ' A Nothing clause is rejected, so callers must always pass an ORDER BY.
    If strOrderBy Is Nothing Then Return False
    ' Each comma-separated term is checked on its own. "SortIndex, [Name] DESC" gives two terms,
    ' and both must pass. An empty string gives one empty term, which fails.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' A term may be a name of letters, digits or underscores, optionally in brackets, with one
      ' optional prefix and dot. ASC or DESC may follow in any case, with surrounding spaces
      ' allowed. "[SortIndex] desc" passes; "Value * 2" and "LEN(Name)" fail.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strTerm, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Return False
    Next
    ' True only when every term matched. A single bad term rejects the whole clause.
    Return True
  End Function

End Class
