Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest
  Friend Shared Function GetDataRowLike( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest

    'Return single row based on 'first' row of query filtered on parameters.  If SQL parameter is 
    '  not < string > then parameter is treated as a 'WHERE foo = @foo' query.  If SQL parameter 
    '  is < string > then parameter is treated as a 'WHERE foo like @foo' query.  Returns Nothing 
    '  if no row is found. 

    Dim drResult As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest = Nothing
    ' Every error raised inside this block, including the '@' check below, leaves through the
    ' Catch clauses. Callers therefore see the wrapped ApplicationException, never the raw
    ' exception.
    Try
      Dim strSQL As String
      Dim lstWhere As New Generic.List(Of String)

      ' The column list is identical in every method here, so the typed table gets the same
      ' columns whichever method filled it.
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]"

      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        ' The name serves both as the SQL placeholder and, once trimmed, as the column name, so it
        ' must carry the '@' that SQL Server parameters need. It is rejected before any SQL runs.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          ' Trim strips '@' from both ends, so '@ShipToName' becomes 'ShipToName'. Only a value
          ' whose runtime type is String takes this branch. Guids, dates, numbers and DBNull all
          ' fall to the '=' branch.
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      ' Leaving the clause out when the list is empty avoids a dangling ' WHERE ' with no
      ' condition after it.
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' The command is bound to the caller's transaction because SqlClient will not execute a
      ' command on a connection that has a pending local transaction unless the command's
      ' Transaction is set to it.
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        ' CommandTimeout is in seconds. A query that runs longer than 15 seconds raises a
        ' SqlException, which the general Catch below rewraps.
        scmCommand.CommandTimeout = 15
        ' The same SqlParameter objects that produced the WHERE text supply the values, so the
        ' placeholders and parameters match one for one. AddRange makes each of them a member of
        ' this command's collection.
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          Using dtTable As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()

            ' Fill opens a closed connection and closes it again afterwards. It leaves an already
            ' open connection open, so the caller's connection and transaction stay usable after
            ' the call.
            sdaAdapter.Fill(dtTable)

            ' The query has no ORDER BY. When several rows match, which one counts as first is
            ' whatever order the server returns.
            If dtTable.Rows.Count > 0 Then
              ' The cast relies on the typed table creating its rows as
              ' clsRalbetoDrSpotlessRequest. The returned row still refers, through its Table
              ' property, to the table created in this Using block.
              drResult = CType(dtTable.Rows(0), clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest)
            End If

          End Using
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so that it does not get wrapped into the
      ' ApplicationException below.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException and its message is appended, so the SQL
      ' Server error text survives the rewrap.
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    ' Nothing here means that no row matched; every failure has already thrown before this point.
    Return drResult

  End Function ' GetDataRowLike 

  Friend Shared Function GetDataRow( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal guidSpotlessRequestID As System.Guid) As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest

    'Return single row based on query filtered on primary keys.  Returns Nothing if row does 
    '  not exist. 

    Dim drResult As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest = Nothing
    Try
      Dim strSQL As String

      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
                      "FROM [SpotlessRequest] " & _
                      "WHERE [SpotlessRequestID] = @SpotlessRequestID"


      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        ' AddWithValue takes the parameter type from the Guid argument, so the value is sent as a
        ' uniqueidentifier and matches the key column without conversion.
        scmCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          Using dtTable As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()

            sdaAdapter.Fill(dtTable)

            If dtTable.Rows.Count > 0 Then
              drResult = CType(dtTable.Rows(0), clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest)
            End If

          End Using
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    Return drResult

  End Function 'GetDataRow 

  ''' <summary>
  ''' Returns every row, in whatever order the server produces. An empty table yields an empty typed
  ''' DataTable, not Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction) _
        As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    'Return DataTable based on query that returns all rows in table. 

    Dim dtResult As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    ' dtResult is assigned only inside the inner Using. Every path that fails earlier throws from
    ' a Catch, so the Return never sees it unassigned.
    Try
      Dim strSQL As String

      'set up SQL command 
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]"

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dtResult = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()
          ' The table is created outside any Using because the caller takes ownership of it,
          ' unlike the temporary table in GetDataRow.
          sdaAdapter.Fill(dtResult)
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    Return dtResult

  End Function 'GetDataTable 

  ''' <summary>
  ''' Returns the same rows as the unsorted GetDataTable. The sort expression is validated first,
  ''' then passed through OrderByTerm, and the result is appended after ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction) _
        As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    'Return DataTable based on query that returns all rows in table.  Database query results are 
    '  sorted based on 'OrderBy' value. 

    Dim dtResult As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    Try
      Dim strSQL As String

      ' Only column names, each with an optional ASC or DESC, pass, e.g. "[RequestDate]
      ' DESC, [ShipToName]". Quotes, semicolons, dashes and parentheses fail.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        ' This is thrown inside the Try, so callers receive it wrapped by the general Catch, with
        ' this message as the inner exception. Concatenating "" turns a Nothing argument into an
        ' empty string, so Regex.IsMatch never receives Nothing.
        Throw New ApplicationException("Invalid ORDER BY expression.")
      End If

      'set up SQL command 
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]" & _
               " ORDER BY " & OrderByTerm(strOrderBy)

      ' The command reuses the caller's connection and transaction exactly as the unsorted query
      ' does; only the SQL text differs.
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dtResult = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()
          sdaAdapter.Fill(dtResult)
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    Return dtResult

  End Function 'GetDataTableSort 

  ''' <summary>
  ''' Unlike the Like variants, every parameter becomes an equality test whatever its type. A String
  ''' value "Sm%" therefore matches only a column that holds those exact characters, '%' included.
  ''' </summary>
  Friend Shared Function GetDataTable( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
        As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    'Return DataTable based on query.  SQL parameter is used for exact matching. 

    Dim dtResult As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    Try
      Dim strSQL As String
      Dim lstWhere As New Generic.List(Of String)

      'set up SQL command 
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]"

      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' For example, @CompanyCode and @RequestType produce " WHERE [CompanyCode] = @CompanyCode
        ' AND [RequestType] = @RequestType". Parameters are joined in the order they were passed.
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        ' The parameters are attached only after the whole loop has run, so a bad name throws
        ' before the command is even created.
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dtResult = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()
          sdaAdapter.Fill(dtResult)
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    Return dtResult

  End Function 'GetDataTable 

  ''' <summary>
  ''' Combines the exact-match filter of the parameter GetDataTable with the validated sort of
  ''' GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
        As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    'Return DataTable based on query.  SQL parameter is used for exact matching.  Database query 
    '  results are sorted based on 'OrderBy' value. 

    Dim dtResult As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    Try
      Dim strSQL As String
      Dim lstWhere As New Generic.List(Of String)

      'set up SQL command 
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]"

      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If
      ' Parameter names are checked in the loop before this check runs, so a call that is bad in
      ' both ways reports the '@' error.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY expression.")
      End If
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dtResult = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()
          sdaAdapter.Fill(dtResult)
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    Return dtResult

  End Function 'GetDataTableSort 

  ''' <summary>
  ''' Table counterpart of GetDataRowLike: each parameter gets the same choice between LIKE and '=',
  ''' but every matching row is returned, not only the first.
  ''' </summary>
  Friend Shared Function GetDataTableLike( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
        As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    'Return DataTable based on query.  SQL parameter is treated as wild card 
    '  (using 'LIKE') if SQL parameter < string > otherwise the parameter is treated as 
    '  a 'WHERE foo = @foo' condition. 

    Dim dtResult As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    Try
      Dim strSQL As String
      Dim lstWhere As New Generic.List(Of String)

      'set up SQL command 
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]"

      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          ' For example, @ShipToCity holding "New%" selects every row whose ShipToCity begins with
          ' "New". A value with no pattern characters matches only its own text.
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      ' With no parameters the result is every row of the table, the same as the parameterless
      ' GetDataTable.
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dtResult = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()
          sdaAdapter.Fill(dtResult)
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    Return dtResult

  End Function 'GetDataTableLike 

  ''' <summary>
  ''' Adds the validated sort to GetDataTableLike's query; the choice between LIKE and '=' for each
  ''' parameter is the same.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
        As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    'Return DataTable based on query.  SQL parameter is treated as wild card 
    '  (using 'LIKE') if SQL parameter < string > otherwise the parameter is treated as 
    '  a 'WHERE foo = @foo' condition.  Database query results are sorted based on 'OrderBy' 
    '  value. 

    Dim dtResult As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    Try
      Dim strSQL As String
      Dim lstWhere As New Generic.List(Of String)

      'set up SQL command 
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]"

      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If
      ' As in the other filtered sorts, the '@' check on each parameter has already run by this
      ' point, and a failure here is wrapped by the general Catch.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY expression.")
      End If
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dtResult = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()
          sdaAdapter.Fill(dtResult)
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    Return dtResult

  End Function 'GetDataTableLikeSort 

  ''' <summary>
  ''' Table form of GetDataRow. It runs the same ID query but gives the caller the whole typed
  ''' table, which is empty when the ID is not found.
  ''' </summary>
  Friend Shared Function GetDataTable( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal guidSpotlessRequestID As System.Guid) _
        As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    'Return DataTable based on single row using SQL command.  Returns empty DataTable if row 
    '  does not exist. 

    Dim dtResult As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    Try
      Dim strSQL As String

      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
                      "FROM [SpotlessRequest] " & _
                      "WHERE [SpotlessRequestID] = @SpotlessRequestID"

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        ' Uses the same parameter name as the placeholder in the WHERE text; the two must stay
        ' identical or the command fails when it executes.
        scmCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dtResult = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()
          sdaAdapter.Fill(dtResult)
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    Return dtResult

  End Function 'GetDataTable 

  Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal guidSpotlessRequestID As System.Guid) _
        As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    'Return DataTable based on single row using SQL command.  Database query results are sorted 
    '  based on 'OrderBy' value.  Returns empty DataTable if row does not exist. 

    Dim dtResult As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

    Try
      Dim strSQL As String

      ' The expression is checked before any SQL is built.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY expression.")
      End If

      ' ORDER BY follows the WHERE on the ID, in the same position as in the other filtered sorts.
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest] " & _
               "WHERE [SpotlessRequestID] = @SpotlessRequestID" & _
               " ORDER BY " & OrderByTerm(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dtResult = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest()
          sdaAdapter.Fill(dtResult)
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    Return dtResult

  End Function 'GetDataTableSort 

  Friend Shared Function GetDataSet( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction) _
        As clsRalbetoDsSpotlessRequest

    'Return DataSet based on query that returns all rows in table. 

    Dim dsResult As clsRalbetoDsSpotlessRequest

    Try
      Dim strSQL As String

      'set up SQL command 
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]"

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dsResult = New clsRalbetoDsSpotlessRequest()
          sdaAdapter.Fill(dsResult, "SpotlessRequest")
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    'return dataset set to calling method 
    Return dsResult

  End Function 'GetDataSet 

  Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction) _
        As clsRalbetoDsSpotlessRequest

    'Return DataSet based on query that returns all rows in table.  Database query results are 
    '  sorted based on 'OrderBy' value. 

    Dim dsResult As clsRalbetoDsSpotlessRequest

    Try
      Dim strSQL As String

      ' The check runs before the command is created, so an invalid expression costs no trip to
      ' the database.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY expression.")
      End If

      'set up SQL command 
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]" & _
               " ORDER BY " & OrderByTerm(strOrderBy)

      ' The command is bound to the caller's transaction for the same reason as every other query
      ' in this class.
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dsResult = New clsRalbetoDsSpotlessRequest()
          sdaAdapter.Fill(dsResult, "SpotlessRequest")
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    'return dataset set to calling method 
    Return dsResult

  End Function 'GetDataSetSort 

  ''' <summary>
  ''' Exact-match data-set counterpart of the parameter GetDataTable; the WHERE text is built the
  ''' same way.
  ''' </summary>
  Friend Shared Function GetDataSet( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
        As clsRalbetoDsSpotlessRequest

    'Return DataSet based on query.  SQL parameter is used for exact matching. 

    Dim dsResult As clsRalbetoDsSpotlessRequest

    Try
      Dim strSQL As String
      Dim lstWhere As New Generic.List(Of String)

      'set up SQL command 
      strSQL = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] " & _
               "FROM [SpotlessRequest]"

      For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' There is no LIKE branch here. A String value such as "Sm%" is compared with '=', so its
        ' '%' is matched literally.
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          dsResult = New clsRalbetoDsSpotlessRequest()
          ' Each call returns a new data set; nothing is merged into one the caller already holds.
          sdaAdapter.Fill(dsResult, "SpotlessRequest")
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
    End Try

    'return dataset set to calling method 
    Return dsResult

  End Function 'GetDataSet 

End Class
