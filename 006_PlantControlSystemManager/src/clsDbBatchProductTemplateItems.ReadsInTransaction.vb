' Reads rows of the BatchProductTemplateItems table through a connection and transaction that the
' caller supplies, and returns them in one of three shapes: the first matching row, a typed table
' or a typed dataset. Filters come either as SqlParameter arrays, whose names double as column
' names, or as the two key values. The Like variants match string values with LIKE instead of "=",
' and the Sort variants append an ORDER BY built by OrderByTerm. Each method builds its SQL, fills
' a new typed container through a SqlDataAdapter and wraps any failure except a thread abort in an
' ApplicationException that keeps the original as its inner exception. No method commits or rolls
' back the transaction it is given.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbBatchProductTemplateItems
#Region "Get"
  '***********************************************************
  ' Description: Return a record selected by the given parameters.
  ' Returns: a clsDrBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProductTemplateItems
    ' Stays Nothing when no row matches, so callers must test the result for Nothing rather than
    ' expect an exception.
    Dim drReturn As clsDrBatchProductTemplateItems = Nothing
    Try
      Dim strSQL As String
      ' Start with the basic statement
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
      ' Add the WHERE conditions.
      Dim astrWhere As New List(Of String)
      ' Each parameter name becomes both the column and the placeholder. For example,
      ' @fldProductCode becomes "[fldProductCode] = @fldProductCode", so names must match the
      ' column names exactly, including BatchProductTemplateItemTotal, which has no "fld" prefix.
      For Each spParam As SqlParameter In aspParams
        ' A name without "@" could not serve as a placeholder, so it is rejected before any SQL
        ' runs. The ApplicationException thrown here is caught below and wrapped a second time.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim removes every "@" at both ends of the name, so "@fldProductCode" gives the column
        ' "fldProductCode".
        astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters there is no WHERE clause, so the query scans the whole table and the
      ' row returned is whichever one the server yields first, since there is no ORDER BY.
      If astrWhere.Count > 0 Then
        ' Conditions are joined with AND, so a row must satisfy every parameter. Two parameters
        ' give "WHERE [a] = @a AND [b] = @b".
        strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If

      ' Passing stTransaction lets the read run inside the caller's open transaction. SqlCommand
      ' requires this when the connection has a pending local transaction, and it lets the query
      ' see rows written earlier in that transaction.
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        ' The timeout is in seconds. A longer query raises an exception that the Catch below
        ' wraps.
        scmCommand.CommandTimeout = 30
        ' The caller's own SqlParameter objects are attached to this command, so a parameter
        ' object can't be added to another command's collection afterwards. Build fresh parameters
        ' for each call.
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          Using tblResult As New clsDtBatchProductTemplateItems
            ' Fill adds one DataRow per result row into the typed table, whose columns are
            ' expected to match the six selected columns.
            sdaAdapter.Fill(tblResult)
            ' Get the first row
            If tblResult.Rows.Count > 0 Then
              ' Only the first row is kept even if several match. The row still belongs to
              ' tblResult after the Using block ends.
              drReturn = tblResult.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      ' A thread abort is rethrown untouched so it is not wrapped into an ApplicationException by
      ' the general handler below.
      Throw
    Catch e As Exception
      ' Any other error, including the missing-"@" check above, is wrapped with the table name.
      ' The original exception is kept as InnerException.
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    ' Returns the first matching row, or Nothing when the query produced no rows.
    Return drReturn
  End Function

  '***********************************************************
  ' Description: Return a record selected by the given parameters,
  '              matching string values with LIKE.
  ' Returns: a clsDrBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProductTemplateItems
    ' Same flow as the parameter-array GetDataRow, except string values are matched with LIKE.
    Dim drReturn As clsDrBatchProductTemplateItems = Nothing
    Try
      Dim strSQL As String
      ' Start with the basic statement
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
      ' Add the WHERE conditions.
      Dim astrWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The choice of operator depends on the runtime type of Value, not on SqlDbType. A
        ' parameter whose Value is Nothing or DBNull therefore gets "=", which in SQL never
        ' matches a NULL column.
        If TypeOf spParam.Value Is String Then
          ' The caller supplies any wildcards inside the value. For example, "AB%" matches product
          ' codes starting with AB, while "AB" without a wildcard behaves like an exact match.
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' A string parameter for @fldProductCode plus a Long for @fldBatchProductTemplateID gives
      ' "WHERE [fldProductCode] LIKE @fldProductCode AND [fldBatchProductTemplateID] =
      ' @fldBatchProductTemplateID".
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          Using tblResult As New clsDtBatchProductTemplateItems
            sdaAdapter.Fill(tblResult)
            ' Get the first row
            If tblResult.Rows.Count > 0 Then
              ' A pattern can match many rows, but only the first one the server returns is kept,
              ' since no order is requested.
              drReturn = tblResult.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    ' Returns Nothing when nothing matches the patterns.
    Return drReturn
  End Function

  '***********************************************************
  ' Description: Return a record selected by lngfldBatchProductTemplateID and lngfldBatchProductTemplateDetailsID.
  ' Returns: a clsDrBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                    ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDrBatchProductTemplateItems
    ' This overload looks a row up by the two key columns together. Both values must match.
    Dim drReturn As clsDrBatchProductTemplateItems = Nothing
    Try
      ' Fixed placeholder names are used here, so no name checking is needed, unlike in the
      ' parameter-array overloads.
      Const SQL_WHERE As String = " WHERE" & _
        " [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND" & _
        " [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"
      Dim strSQL As String
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]" & SQL_WHERE

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Long value, which sends it as a bigint.
        scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
        scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          Using tblResult As New clsDtBatchProductTemplateItems
            sdaAdapter.Fill(tblResult)
            ' Get the first row
            If tblResult.Rows.Count > 0 Then
              ' Returns the first row found for this pair of IDs, or leaves drReturn as Nothing
              ' when the pair is absent.
              drReturn = tblResult.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    ' Callers use a Nothing result to tell that the key pair does not exist.
    Return drReturn
  End Function

  '***********************************************************
  ' Description: Return all records.
  ' Returns: a clsDtBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtBatchProductTemplateItems
    ' Unlike the GetDataRow overloads, the table methods return an empty table rather than Nothing
    ' when no rows are found, once the query has run.
    Dim dtReturn As clsDtBatchProductTemplateItems
    Try
      Dim strSQL As String
      ' Start with the basic statement
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

      ' No parameters are attached, because this query has no WHERE clause and reads every row.
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dtReturn = New clsDtBatchProductTemplateItems
          ' The typed table is created just before Fill so that it is only handed back after a
          ' successful read. On failure, the Catch throws instead.
          sdaAdapter.Fill(dtReturn)
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    ' The caller owns the returned table and is responsible for disposing it.
    Return dtReturn
  End Function

  '***********************************************************
  ' Description: Return all records (with sort order).
  ' Returns: a clsDtBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtBatchProductTemplateItems
    ' strOrderBy is appended as written, so it must be a valid ORDER BY list such as
    ' "[fldProductCode] DESC".
    Dim dtReturn As clsDtBatchProductTemplateItems
    Try
      ' The ORDER BY text comes from OrderByTerm(strOrderBy). Without it the rows would come back
      ' in whatever order the server chooses.
      Dim strSQL As String
      ' Start with the basic statement
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]" & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dtReturn = New clsDtBatchProductTemplateItems
          ' Rows are added to the table in the order the sorted query returns them.
          sdaAdapter.Fill(dtReturn)
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    Return dtReturn
  End Function

  '***********************************************************
  ' Description: Return records that match the WHERE statement.
  ' Returns: a clsDtBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
    ' Same filtering rules as the parameter-array GetDataRow, but every matching row is returned
    ' instead of only the first.
    Dim dtReturn As clsDtBatchProductTemplateItems
    Try
      Dim strSQL As String
      ' Start with the basic statement
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
      ' Add the WHERE conditions.
      Dim astrWhere As New List(Of String)
      ' Each parameter adds one equality condition. An empty array leaves the query unfiltered and
      ' returns the whole table.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' Parameters are attached only after the SQL text is built, because their names must
        ' already appear in it as placeholders.
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dtReturn = New clsDtBatchProductTemplateItems
          ' Zero matches give an empty table, not Nothing.
          sdaAdapter.Fill(dtReturn)
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    Return dtReturn
  End Function

  '***********************************************************
  ' Description: Return records that match the WHERE statement (with sort order).
  ' Returns: a clsDtBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
    ' Combines the equality filters of GetDataTable with the ordering of GetDataTableSort. The
    ' WHERE clause must come before ORDER BY for the SQL to be valid.
    Dim dtReturn As clsDtBatchProductTemplateItems
    Try
      Dim strSQL As String
      ' Start with the basic statement
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
      ' Add the WHERE conditions.
      Dim astrWhere As New List(Of String)
      ' The same "@" rule applies. A bad name aborts the call before the command is created.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If
      ' The ORDER BY is appended even when no WHERE clause was added. The query is then simply the
      ' whole table, sorted.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' The same parameter objects provide the values for the placeholders written into the
        ' WHERE clause above.
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dtReturn = New clsDtBatchProductTemplateItems
          sdaAdapter.Fill(dtReturn)
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    Return dtReturn
  End Function

  '***********************************************************
  ' Description: Return records that match the WHERE statement.
  ' Returns: a clsDtBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
    ' Returns every row matching the conditions, with string values compared by LIKE and all other
    ' values by "=".
    Dim dtReturn As clsDtBatchProductTemplateItems
    Try
      Dim strSQL As String
      ' Start with the basic statement
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
      ' Add the WHERE conditions.
      Dim astrWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' For example, a String value "%MIX%" for @fldProductCode selects every code containing
        ' MIX, while a numeric quantity still needs an exact match.
        If TypeOf spParam.Value Is String Then
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' The values, including any wildcard characters, reach the server as parameter values, not
        ' as part of the SQL text.
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dtReturn = New clsDtBatchProductTemplateItems
          ' The table holds every row that satisfies all the conditions together.
          sdaAdapter.Fill(dtReturn)
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    Return dtReturn
  End Function

  '***********************************************************
  ' Description: Return records that match the WHERE statement.
  ' Returns: a clsDtBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
    ' The LIKE filtering of GetDataTableLike followed by the ordering of the Sort variants, with
    ' strOrderBy as the first argument.
    Dim dtReturn As clsDtBatchProductTemplateItems
    Try
      Dim strSQL As String
      ' Start with the basic statement
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
      ' Add the WHERE conditions.
      Dim astrWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The operator is again chosen per parameter, so one call can mix LIKE and "=" conditions.
        If TypeOf spParam.Value Is String Then
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If
      ' Placed after the WHERE clause so the filters apply before sorting.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dtReturn = New clsDtBatchProductTemplateItems
          ' Rows arrive already sorted by the server in the requested order.
          sdaAdapter.Fill(dtReturn)
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    Return dtReturn
  End Function

  '***********************************************************
  ' Description: Return records that match the WHERE statement.
  ' Returns: a clsDtBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDtBatchProductTemplateItems
    ' Returns every row for the given pair of key values as a table, where the GetDataRow overload
    ' with the same arguments returns only the first.
    Dim dtReturn As clsDtBatchProductTemplateItems
    Try
      ' Both key columns are compared with "=", so rows are returned only when both values match.
      Const SQL_WHERE As String = " WHERE" & _
                    " [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND" & _
                    " [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"
      Dim strSQL As String
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]" & SQL_WHERE

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' The two placeholder names must match those written in SQL_WHERE, or the server reports
        ' an undeclared variable.
        scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
        scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dtReturn = New clsDtBatchProductTemplateItems
          ' An absent key pair yields an empty table.
          sdaAdapter.Fill(dtReturn)
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    Return dtReturn
  End Function

  '***********************************************************
  ' Description: Return records that match the WHERE statement (with sort order).
  ' Returns: a clsDtBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDtBatchProductTemplateItems
    ' The key-pair filter with an ORDER BY added after it.
    Dim dtReturn As clsDtBatchProductTemplateItems
    Try
      Const SQL_WHERE As String = " WHERE" & _
                    " [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND" & _
                    " [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"
      Dim strSQL As String
      ' SQL_WHERE is placed before the ORDER BY text because SQL requires WHERE to precede ORDER
      ' BY.
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]" & SQL_WHERE & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' The key values are sent as parameters. Only the ordering text is joined directly into
        ' the SQL.
        scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
        scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dtReturn = New clsDtBatchProductTemplateItems
          ' The rows for the key pair are stored in the requested order.
          sdaAdapter.Fill(dtReturn)
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    Return dtReturn
  End Function

  '***********************************************************
  ' Description: Return the entire table.
  ' Returns: a clsDsBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsBatchProductTemplateItems
    ' Returns the whole table wrapped in a typed dataset instead of a bare table.
    Dim dsReturn As clsDsBatchProductTemplateItems
    Try
      Dim strSQL As String
      ' Start with the basic statement.
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dsReturn = New clsDsBatchProductTemplateItems
          ' Fill puts the rows into the dataset table named "BatchProductTemplateItems", creating
          ' that table if the dataset does not already have one by that name. Code reading the
          ' result must look the table up by this exact name.
          sdaAdapter.Fill(dsReturn, "BatchProductTemplateItems")
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    ' The returned dataset holds the filled table under the name used above.
    Return dsReturn
  End Function

  '***********************************************************
  ' Description: Return the entire table (with sort order).
  ' Returns: a clsDsBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsBatchProductTemplateItems
    ' The same as GetDataSet, but with the rows sorted through OrderByTerm.
    Dim dsReturn As clsDsBatchProductTemplateItems
    Try
      Dim strSQL As String
      ' Start with the basic statement.
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]" & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dsReturn = New clsDsBatchProductTemplateItems
          ' Sorted rows go into the dataset table named "BatchProductTemplateItems", just as in
          ' the unsorted GetDataSet.
          sdaAdapter.Fill(dsReturn, "BatchProductTemplateItems")
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      ' Failures are wrapped the same way as in the other methods, with the original error kept as
      ' InnerException.
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    Return dsReturn
  End Function

  '***********************************************************
  ' Description: Return all records that match the WHERE statement.
  ' Returns: a clsDsBatchProductTemplateItems object.
  '***********************************************************
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplateItems
    ' Parameter-array filtering with equality only. There is no LIKE or sorted dataset variant
    ' among these methods.
    Dim dsReturn As clsDsBatchProductTemplateItems
    Try
      Dim strSQL As String
      ' Start with the basic statement
      strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
      ' Add the WHERE conditions.
      Dim astrWhere As New List(Of String)
      ' The same name-to-column rule as in the other parameter-array methods, with an "@" required
      ' on every name.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' Create and fill the table
          dsReturn = New clsDsBatchProductTemplateItems
          ' Only the rows that match all conditions are filled into the named table of the new
          ' dataset.
          sdaAdapter.Fill(dsReturn, "BatchProductTemplateItems")
        End Using
      End Using
    Catch e As System.Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
    End Try

    ' The dataset is returned even when no rows matched. Its table is then empty.
    Return dsReturn
  End Function

#End Region

End Class
