Partial Friend NotInheritable Class clsRalbetoDbDeliveryEventItems


  '''	<summary>
  '''	Retrieves a DataSet containing records in the
  '''		DeliveryEventItems database table that
  '''		match the specified criteria. Results can be sorted by
  '''		a comma delimited list of columns in the table.
  ''' </summary>
  '''	<param name="strOrderBy">Column(s) to be used when sorting returned records. Read
  ''' 	Remarks below for information about valid values for strOrderBy.</param>
  '''	<param name="aspParams">Parameters to be used in query search criteria.</param>
  '''	<remarks>
  '''		Column Name should be enclosed in square brackets.
  '''		Additional columns are separated by a comma.
  '''	</remarks>
  '''	<returns>A DataSet containing records in the DeliveryEventItems table that
  '''		match the specifed criteria.</returns>
  Friend   Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      For Each spParam In aspParams

        ' The parameter name doubles as the column name, so a name without "@" cannot be mapped.
        ' This throw sits inside the Try, so the catch below wraps it in a second
        ' ApplicationException and this text appears inside the outer message.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Only a System.String value takes the LIKE branch. Integer, DBNull, Nothing and SqlString
        ' values all fall through to "=".
        If TypeOf (spParam.Value) Is String Then
          ' String values are compared with LIKE, so "%" and "_" in the value act as wildcards.
          ' For example, "AB%" matches every value starting with AB, while a value with no
          ' wildcard character behaves like an exact match.
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Trim strips "@" from both ends of the name, so "@DeliveryEventID" yields
          ' "[DeliveryEventID] = @DeliveryEventID". Every parameter name must therefore equal a
          ' column name of the table.
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      If lstWhere.Count > 0 Then
        ' All conditions are joined with AND, so no OR can be expressed through the parameter
        ' list. With no parameters the WHERE clause is left out and every row is returned.
        strSql &= " WHERE " & Microsoft.VisualBasic.Join(lstWhere.ToArray, " AND ")
      End If

      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' This command carries no transaction, so it fails if the connection already has a pending
      ' local transaction. Use the overloads that take stTransaction in that case.
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        ' Fifteen seconds, half the SqlCommand default of 30. A slower read fails with a timeout
        ' that reaches the caller as an ApplicationException.
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataSetLikeSort = New clsRalbetoDsDeliveryEventItems
          ' Fill opens the connection if it is closed and closes it again afterwards; an already
          ' open connection stays open. The table name must match a table in the data set,
          ' otherwise Fill adds a new untyped table under that name.
          sdaAdapter.Fill(GetDataSetLikeSort, "DeliveryEventItems")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      ' The original exception is kept as InnerException; only its message is copied into the new
      ' text.
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a DataSet containing records in the
  '''		DeliveryEventItems database table that
  '''		match the specified criteria.
  ''' </summary>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<returns>A DataSet containing records in the DeliveryEventItems table that
  '''		match the specifed criteria.</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal intDeliveryEventItemID As Integer) As clsRalbetoDsDeliveryEventItems

    ' Same query as GetRecord with the integer key. When no row has that ID the data set comes
    ' back with an empty table; on success the result is never Nothing.
    Try

      '  Generate SELECT Command SQL

      Dim strSql As String

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        ' AddWithValue infers SqlDbType.Int from the Integer argument.
        scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataSet = New clsRalbetoDsDeliveryEventItems
          sdaAdapter.Fill(GetDataSet, "DeliveryEventItems")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a DataSet containing records in the
  '''		DeliveryEventItems database table that
  '''		match the specified criteria. Results can be sorted by
  '''		a comma delimited list of columns in the table.
  ''' </summary>
  '''	<param name="strOrderBy">Column(s) to be used when sorting returned records. Read
  ''' 	Remarks below for information about valid values for strOrderBy.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<remarks>
  '''		Column Name should be enclosed in square brackets.
  '''		Additional columns are separated by a comma.
  '''	</remarks>
  '''	<returns>A DataSet containing records in the DeliveryEventItems table that
  '''		match the specifed criteria.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intDeliveryEventItemID As Integer) As clsRalbetoDsDeliveryEventItems

    Try

      '  Generate SELECT Command SQL

      Dim strSql As String

      ' The ORDER BY only orders rows that share the given DeliveryEventItemID. strOrderBy follows
      ' the same rules as in GetDataSetLikeSort.
      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID" & _
          " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataSetSort = New clsRalbetoDsDeliveryEventItems
          sdaAdapter.Fill(GetDataSetSort, "DeliveryEventItems")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a DataSet containing a single record in the
  '''		DeliveryEventItems database table based on the primary
  '''		key value specified.
  ''' </summary>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<param name="intDeliveryEventItemID">Value of the DeliveryEventItemID Column
  '''		in the record to be retrieved.</param>
  '''	<returns>A DataSet containing the requested record.</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal intDeliveryEventItemID As Integer) As clsRalbetoDsDeliveryEventItems

    ' Returns a data set whose table holds the matching row, or no row if none matches.
    Try

      '  Generate SELECT Command SQL

      Dim strSql As String

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetRecord = New clsRalbetoDsDeliveryEventItems
          sdaAdapter.Fill(GetRecord, "DeliveryEventItems")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetRecord: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a DataSet containing records in the
  '''		DeliveryEventItems database table that
  '''		match the specified criteria.
  ''' </summary>
  '''	<param name="aspParams">Parameters to be used in query search criteria.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<returns>A DataSet containing records in the DeliveryEventItems table that
  '''		match the specifed criteria.</returns>
  Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      ' Unlike GetRecordLike, every value, strings included, is compared with "=". A "%" in a
      ' string value is therefore matched as a literal character.
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      If lstWhere.Count > 0 Then
        strSql &= " WHERE " & Microsoft.VisualBasic.Join(lstWhere.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        ' The number and names of the parameters must agree with the conditions built above, since
        ' each name appears once in the WHERE text.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetRecord = New clsRalbetoDsDeliveryEventItems
          sdaAdapter.Fill(GetRecord, "DeliveryEventItems")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetRecord: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a DataSet containing records in the
  '''		DeliveryEventItems database table that
  '''		match the specified criteria.
  ''' </summary>
  '''	<param name="aspParams">Parameters to be used in query search criteria.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<returns>A DataSet containing records in the DeliveryEventItems table that
  '''		match the specifed criteria.</returns>
  Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      ' Same filter rules as GetDataSetLikeSort, without sorting: strings use LIKE, all other
      ' values use "=".
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        If TypeOf (spParam.Value) Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      If lstWhere.Count > 0 Then
        strSql &= " WHERE " & Microsoft.VisualBasic.Join(lstWhere.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetRecordLike = New clsRalbetoDsDeliveryEventItems
          sdaAdapter.Fill(GetRecordLike, "DeliveryEventItems")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetRecord: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a <see cref="DataRow"/> containing the first record in the
  '''		DeliveryEventItems database table.
  ''' </summary>
  '''	<param name="stTransaction">An SqlClient.SqlTransaction that the update should be performed within.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDrDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String

      ' There is no WHERE and no ORDER BY, so every row is read and only the first is kept. SQL
      ' defines no order without ORDER BY, so which row comes first is not fixed.
      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      ' Passing stTransaction runs the read inside the caller's transaction, which lets it see
      ' that transaction's uncommitted changes. stTransaction must belong to scConnection. Nothing
      ' is accepted only while the connection has no pending transaction.
      Using scCommand As New SqlClient.SqlCommand(strSql, _
          scConnection, _
          stTransaction)
        scCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Using dtDeliveryEventItems As New clsRalbetoDtDeliveryEventItems

            sdaAdapter.Fill(dtDeliveryEventItems)

            ' With no rows the function returns Nothing, its default value, so callers must test
            ' for it.
            If dtDeliveryEventItems.Rows.Count > 0 Then
              ' The cast needs the typed table to create clsRalbetoDrDeliveryEventItems rows. Any
              ' other row type raises an InvalidCastException, which the catch below wraps.
              GetDataRow = DirectCast(dtDeliveryEventItems.Rows(0), clsRalbetoDrDeliveryEventItems)
            End If

          End Using
        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a <see cref="DataRow"/> containing the first record in the
  '''		DeliveryEventItems database table that
  '''		matches the specified criteria.
  ''' </summary>
  '''	<param name="stTransaction">An SqlClient.SqlTransaction that the update should be performed within.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<param name="aspParams">Parameters to be used in query search criteria.</param>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDrDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Exact match on every value. When several rows match, only the first is returned, and
        ' with no ORDER BY that choice is not fixed.
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      If lstWhere.Count > 0 Then
        strSql &= " WHERE " & Microsoft.VisualBasic.Join(lstWhere.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSql, _
          scConnection, _
          stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Using dtDeliveryEventItems As New clsRalbetoDtDeliveryEventItems

            sdaAdapter.Fill(dtDeliveryEventItems)

            If dtDeliveryEventItems.Rows.Count > 0 Then
              GetDataRow = DirectCast(dtDeliveryEventItems.Rows(0), clsRalbetoDrDeliveryEventItems)
            End If

          End Using
        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a <see cref="DataRow"/> containing the first record in the
  '''		DeliveryEventItems database table that
  '''		matches the specified criteria. String values are matched with LIKE.
  ''' </summary>
  '''	<param name="stTransaction">An SqlClient.SqlTransaction that the update should be performed within.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<param name="aspParams">Parameters to be used in query search criteria.</param>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDrDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Strings use LIKE here, so a pattern matching many rows still yields only one of them.
        If TypeOf (spParam.Value) Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      If lstWhere.Count > 0 Then
        strSql &= " WHERE " & Microsoft.VisualBasic.Join(lstWhere.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSql, _
          scConnection, _
          stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Using dtDeliveryEventItems As New clsRalbetoDtDeliveryEventItems

            sdaAdapter.Fill(dtDeliveryEventItems)

            If dtDeliveryEventItems.Rows.Count > 0 Then
              GetDataRowLike = DirectCast(dtDeliveryEventItems.Rows(0), clsRalbetoDrDeliveryEventItems)
            End If

          End Using
        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a <see cref="DataRow"/> containing a single record in the
  '''		DeliveryEventItems database table based on the primary
  '''		key value specified.
  ''' </summary>
  '''	<param name="stTransaction">An SqlClient.SqlTransaction that the update should be performed within.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<param name="intDeliveryEventItemID">Value of the DeliveryEventItemID Column
  '''		in the record to be retrieved.</param>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal intDeliveryEventItemID As Integer) As clsRalbetoDrDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String

      ' A filter on DeliveryEventItemID alone; more than one match still returns only the first
      ' row.
      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

      Using scCommand As New SqlClient.SqlCommand(strSql, _
          scConnection, _
          stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Using dtDeliveryEventItems As New clsRalbetoDtDeliveryEventItems

            sdaAdapter.Fill(dtDeliveryEventItems)

            If dtDeliveryEventItems.Rows.Count > 0 Then
              GetDataRow = DirectCast(dtDeliveryEventItems.Rows(0), clsRalbetoDrDeliveryEventItems)
            End If

          End Using
        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a <see cref="clsRalbetoDtDeliveryEventItems">clsRalbetoDtDeliveryEventItems</see> containing all records in the
  '''		DeliveryEventItems database table.
  ''' </summary>
  '''	<param name="stTransaction">An SqlClient.SqlTransaction that the update should be performed within.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<returns>A clsRalbetoDtDeliveryEventItems containing all records in the DeliveryEventItems table.</returns>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String

      ' Reads every row of the table with no filter and no order.
      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataTable = New clsRalbetoDtDeliveryEventItems
          ' Filling the typed table directly gives the rows without a surrounding data set. The
          ' connection is opened and closed as described for GetDataSetLikeSort.
          sdaAdapter.Fill(GetDataTable)
        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a <see cref="clsRalbetoDtDeliveryEventItems">clsRalbetoDtDeliveryEventItems</see> containing all records in the
  '''		DeliveryEventItems database table.
  ''' </summary>
  '''	<param name="strOrderBy">Column(s) to be used when sorting returned records. Read
  ''' 	Remarks below for information about valid values for strOrderBy</param>
  '''	<param name="stTransaction">An SqlClient.SqlTransaction that the update should be performed within.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<remarks>
  '''		Column Name should be enclosed in square brackets.
  '''		Additional columns are separated by a comma.
  '''	</remarks>
  '''	<returns>A clsRalbetoDtDeliveryEventItems containing all records in the DeliveryEventItems table.</returns>
  Friend  Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String

      ' ORDER BY comes straight after the FROM clause because there is no filter.
      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataTableSort = New clsRalbetoDtDeliveryEventItems
          sdaAdapter.Fill(GetDataTableSort)
        End Using

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a <see cref="clsRalbetoDtDeliveryEventItems">clsRalbetoDtDeliveryEventItems</see> containing records in the
  '''		DeliveryEventItems database table that
  '''		match the specified criteria.
  ''' </summary>
  '''	<param name="stTransaction">An SqlClient.SqlTransaction that the update should be performed within.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<returns>A clsRalbetoDtDeliveryEventItems containing records in the DeliveryEventItems table that
  '''		match the specifed criteria.</returns>
  Friend  Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Exact match on every value, strings included.
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      If lstWhere.Count > 0 Then
        strSql &= " WHERE " & Microsoft.VisualBasic.Join(lstWhere.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSql, _
          scConnection, _
          stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataTable = New clsRalbetoDtDeliveryEventItems
          sdaAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a <see cref="clsRalbetoDtDeliveryEventItems">clsRalbetoDtDeliveryEventItems</see> containing records in the
  '''		DeliveryEventItems database table that
  '''		match the specified criteria.
  ''' </summary>
  '''	<param name="strOrderBy">Column(s) to be used when sorting returned records. Read
  ''' 	Remarks below for information about valid values for strOrderBy.</param>
  '''	<param name="stTransaction">An SqlClient.SqlTransaction that the update should be performed within.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<remarks>
  '''		Column Name should be enclosed in square brackets.
  '''		Additional columns are separated by a comma.
  '''	</remarks>
  '''	<returns>A clsRalbetoDtDeliveryEventItems containing records in the DeliveryEventItems table that
  '''		match the specifed criteria.</returns>
  Friend  Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      If lstWhere.Count > 0 Then
        strSql &= " WHERE " & Microsoft.VisualBasic.Join(lstWhere.ToArray, " AND ")
      End If

      ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSql, _
          scConnection, _
          stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataTableSort = New clsRalbetoDtDeliveryEventItems
          sdaAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


  '''	<summary>
  '''	Retrieves a <see cref="clsRalbetoDtDeliveryEventItems">clsRalbetoDtDeliveryEventItems</see> containing records in the
  '''		DeliveryEventItems database table that
  '''		match the specified criteria.
  ''' </summary>
  '''	<param name="stTransaction">An SqlClient.SqlTransaction that the update should be performed within.</param>
  '''	<param name="scConnection">An SqlClient.SqlConnection used to access the database.</param>
  '''	<returns>A clsRalbetoDtDeliveryEventItems containing records in the DeliveryEventItems table that
  '''		match the specifed criteria.</returns>
  Friend  Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtDeliveryEventItems

    Try

      '  Generate SELECT Command SQL
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Strings use LIKE and all other values use "=", as in GetDataSetLikeSort.
        If TypeOf (spParam.Value) Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      If lstWhere.Count > 0 Then
        strSql &= " WHERE " & Microsoft.VisualBasic.Join(lstWhere.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSql, _
          scConnection, _
          stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataTableLike = New clsRalbetoDtDeliveryEventItems
          sdaAdapter.Fill(GetDataTableLike)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException 'Ignore
      Throw

    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & exp.Message, exp)

    End Try

  End Function


End Class
