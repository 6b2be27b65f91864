Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbKillDestination


#Region "Select Methods"

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Checks that an ORDER BY list consists only of column names, each optionally
  ''' followed by ASC or DESC, and returns it.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Private Shared Function OrderByClause(ByVal strOrderBy As String) As String
    ' Nothing is rejected here with the same exception type as a bad term, rather than failing on
    ' Split.
    If strOrderBy Is Nothing Then
      Throw New ArgumentException("Invalid sort order.")
    End If
    ' An empty string, or a list with a trailing or doubled comma, gives an empty term that cannot
    ' match, so it throws rather than producing a bare ORDER BY.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Each comma-separated term must be a column name, optionally prefixed by one qualifier and
      ' a dot, with or without square brackets, and optionally followed by ASC or DESC in any
      ' letter case. For example "fldKillDestinationName DESC, [fldKillDestinationCode]" passes,
      ' while "fldKillDestinationName; SELECT 1" or "LEN(fldKillDestinationName)" throws. ORDER BY
      ' cannot take SQL parameters, so this check is what keeps anything other than names and
      ' directions out of the statement text.
      If Not Regex.IsMatch(strTerm, "^\s*(?:\[?\w+\]?\s*\.\s*)?\[?\w+\]?(?:\s+(?:ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
        Throw New ArgumentException("Invalid sort order: " & strOrderBy)
      End If
    Next
    ' The input is returned unchanged, so the text that reaches the SQL is exactly the text that
    ' passed the check.
    Return strOrderBy
  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns a single record
  ''' with fields as specified by sqlParameters (matched by LIKE) as a Data Row.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataRowLike( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDrKillDestination

    Dim sqlParameter As SqlParameter
    Dim lstWhereClauses As Generic.List(Of String)

    Dim drKillDestination As clsDrKillDestination = Nothing

    Try

      'Create a select SqlCommand and add any parameters passed in
      Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"
      lstWhereClauses = New Generic.List(Of String)
      For Each sqlParameter In aspParams
        ' The filtered column is taken from the parameter name, so each parameter must be named
        ' "@" followed by a column of KillDestination. For example "@fldKillDestinationCode"
        ' filters [fldKillDestinationCode]. Requiring the "@" keeps the placeholder written into
        ' the text identical to the parameter name added below.
        If Not sqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            sqlParameter.ParameterName)
        End If
        If TypeOf sqlParameter.Value Is String Then
          ' Only String values get LIKE, so the caller supplies any % or _ wildcards. For example
          ' a value of "North%" on @fldKillDestinationName gives "[fldKillDestinationName] LIKE
          ' @fldKillDestinationName". Numbers, Booleans and other non-string values fall through
          ' to "=".
          lstWhereClauses.Add( _
            "[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & sqlParameter.ParameterName)
        Else
          lstWhereClauses.Add( _
            "[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & sqlParameter.ParameterName)
        End If
      Next
      ' With no parameters there is no WHERE, so the whole table is read. This method then returns
      ' whichever row the server sends first, because the query has no ORDER BY.
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      ' stTransaction may be Nothing. When the connection has a pending local transaction, though,
      ' the command must be given it or execution fails.
      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        ' This value is in seconds. A query that runs longer fails with a SqlException, which
        ' reaches the caller wrapped by the handler below.
        sqlCmd.CommandTimeout = 30
        ' The parameters are added only after the text is built, and they must supply every
        ' placeholder the WHERE clause names. These SqlParameter objects are now held by this
        ' command's collection. A SqlParameter already held by another collection cannot be added,
        ' so pass new instances rather than reusing them across calls.
        sqlCmd.Parameters.AddRange(aspParams)

        'Pass the select SqlCommand to the SqlDataAdapter
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          Using dtKillDestination As New clsDtKillDestination
            ' Fill opens the connection if it is closed and closes it again afterwards. An already
            ' open connection is left open.
            sqlAdapter.Fill(dtKillDestination)

            'from the DataTable, copy the DataRow to the return value
            If dtKillDestination.Rows.Count > 0 Then
              ' Only the first row is kept. If the filter matches several rows, the rest are
              ' dropped. If nothing matches, the result stays Nothing.
              drKillDestination = CType(dtKillDestination.Rows(0), clsDrKillDestination)
            End If
          End Using
        End Using
      End Using


    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is caught ahead of the general handler and passed on as is, so a
      ' thread abort is not reported as a data error.
      Throw
    Catch ex As Exception
      ' Every other failure, including the missing '@' check above, surfaces as
      ' ApplicationException with the original exception as InnerException.
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    ' Nothing means no row matched. Failures never come back as Nothing; they throw.
    Return drKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the 'KillDestination' table by primary key and returns a single record
  ''' as a Data Row.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataRow( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal lngfldKillDestinationID As Long _
    ) As clsDrKillDestination

    Dim drKillDestination As clsDrKillDestination = Nothing

    Try

      'Create the select SqlCommand and add any parameters
      Dim strSQL As String = _
        "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]" & _
        " WHERE [fldKillDestinationID] = @fldKillDestinationID"

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30
        ' AddWithValue on a Long sends the value as bigint.
        sqlCmd.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)

        'Create the SqlDataAdapter to execute the command
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          Using dtKillDestination As New clsDtKillDestination
            sqlAdapter.Fill(dtKillDestination)

            'from the DataTable, copy the DataRow to the return value
            If dtKillDestination.Rows.Count > 0 Then
              ' An ID with no matching row leaves the result as Nothing.
              drKillDestination = CType(dtKillDestination.Rows(0), clsDrKillDestination)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return drKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns the result
  ''' as a Data Table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction _
    ) As clsDtKillDestination

    Dim dtKillDestination As clsDtKillDestination

    Try

      'Create a select SqlCommand with the defined SELECT Statement
      Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30

        'Create the SqlDataAdapter to execute the command
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          dtKillDestination = New clsDtKillDestination
          ' The table is not in a Using block because it is returned; the caller owns it. When
          ' nothing matches, the result is an empty table, not Nothing.
          sqlAdapter.Fill(dtKillDestination)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dtKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns the results
  ''' in a sorted Data Table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction _
    ) As clsDtKillDestination

    Dim dtKillDestination As clsDtKillDestination

    Try

      'Create a select SqlCommand with the defined SELECT Statement
      Dim strSQL As String = _
        "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]" & _
        " ORDER BY " & OrderByClause(strOrderBy)

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30

        'Create the SqlDataAdapter to execute the command
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          dtKillDestination = New clsDtKillDestination
          sqlAdapter.Fill(dtKillDestination)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dtKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns the result
  ''' as a Data Table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtKillDestination

    Dim dtKillDestination As clsDtKillDestination
    Dim sqlParameter As SqlParameter
    Dim lstWhereClauses As Generic.List(Of String)

    Try

      'Create a select SqlCommand and add any parameters passed in
      Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"
      lstWhereClauses = New Generic.List(Of String)
      For Each sqlParameter In aspParams
        If Not sqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            sqlParameter.ParameterName)
        End If
        ' Every value here is compared with "=", strings included, so % and _ in a string are
        ' matched literally. GetDataTableLike is the variant that applies pattern matching.
        lstWhereClauses.Add( _
          "[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & _
          "] = " & sqlParameter.ParameterName)
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30
        sqlCmd.Parameters.AddRange(aspParams)

        'Pass the select SqlCommand to the SqlDataAdapter
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          dtKillDestination = New clsDtKillDestination
          sqlAdapter.Fill(dtKillDestination)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dtKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns the results
  ''' in a sorted Data Table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtKillDestination

    Dim dtKillDestination As clsDtKillDestination
    Dim sqlParameter As SqlParameter
    Dim lstWhereClauses As Generic.List(Of String)

    Try

      'Create a select SqlCommand and add any parameters passed in
      Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"
      lstWhereClauses = New Generic.List(Of String)
      For Each sqlParameter In aspParams
        If Not sqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            sqlParameter.ParameterName)
        End If
        lstWhereClauses.Add( _
          "[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & _
          "] = " & sqlParameter.ParameterName)
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      ' The ORDER BY must follow the WHERE clause, so it is appended only after the filters are
      ' joined.
      strSQL &= " ORDER BY " & OrderByClause(strOrderBy)

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30
        sqlCmd.Parameters.AddRange(aspParams)

        'Pass the select SqlCommand to the SqlDataAdapter
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          dtKillDestination = New clsDtKillDestination
          sqlAdapter.Fill(dtKillDestination)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dtKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns the result
  ''' as a Data Table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLike( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtKillDestination

    Dim dtKillDestination As clsDtKillDestination
    Dim sqlParameter As SqlParameter
    Dim lstWhereClauses As Generic.List(Of String)

    Try

      'Create a select SqlCommand and add any parameters passed in
      Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"
      lstWhereClauses = New Generic.List(Of String)
      For Each sqlParameter In aspParams
        If Not sqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            sqlParameter.ParameterName)
        End If
        ' Same rule as GetDataRowLike: only String values are matched with LIKE and carry the
        ' caller's own wildcards; all other values use "=".
        If TypeOf sqlParameter.Value Is String Then
          lstWhereClauses.Add( _
            "[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & sqlParameter.ParameterName)
        Else
          lstWhereClauses.Add( _
            "[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & sqlParameter.ParameterName)
        End If
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30
        sqlCmd.Parameters.AddRange(aspParams)

        'Pass the select SqlCommand to the SqlDataAdapter
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          dtKillDestination = New clsDtKillDestination
          sqlAdapter.Fill(dtKillDestination)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dtKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns the results
  ''' in a sorted Data Table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLikeSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtKillDestination

    Dim dtKillDestination As clsDtKillDestination
    Dim sqlParameter As SqlParameter
    Dim lstWhereClauses As Generic.List(Of String)

    Try

      'Create a select SqlCommand and add any parameters passed in
      Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"
      lstWhereClauses = New Generic.List(Of String)
      For Each sqlParameter In aspParams
        If Not sqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            sqlParameter.ParameterName)
        End If
        ' String values use LIKE with the caller's wildcards, and everything else uses "=". The
        ' sort is applied after this filter.
        If TypeOf sqlParameter.Value Is String Then
          lstWhereClauses.Add( _
            "[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & sqlParameter.ParameterName)
        Else
          lstWhereClauses.Add( _
            "[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & sqlParameter.ParameterName)
        End If
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      ' A rejected sort order throws here, inside the Try, and is wrapped like any other failure.
      strSQL &= " ORDER BY " & OrderByClause(strOrderBy)

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30
        sqlCmd.Parameters.AddRange(aspParams)

        'Pass the select SqlCommand to the SqlDataAdapter
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          dtKillDestination = New clsDtKillDestination
          sqlAdapter.Fill(dtKillDestination)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dtKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the 'KillDestination' table and returns the result
  ''' as a Data Table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal lngfldKillDestinationID As Long _
    ) As clsDtKillDestination

    Dim dtKillDestination As clsDtKillDestination

    Try

      'Create a select SqlCommand with the defined SELECT Statement
      Dim strSQL As String = _
        "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]" & _
        " WHERE [fldKillDestinationID] = @fldKillDestinationID"

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30
        sqlCmd.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)

        'Create the SqlDataAdapter to execute the command
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          dtKillDestination = New clsDtKillDestination
          ' An ID with no matching row gives an empty table, unlike GetDataRow, which returns
          ' Nothing.
          sqlAdapter.Fill(dtKillDestination)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dtKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the 'KillDestination' table and returns the results
  ''' in a sorted Data Table.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal lngfldKillDestinationID As Long _
    ) As clsDtKillDestination

    Dim dtKillDestination As clsDtKillDestination

    Try

      'Create a select SqlCommand with the defined SELECT Statement
      Dim strSQL As String = _
        "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]" & _
        " WHERE [fldKillDestinationID] = @fldKillDestinationID" & _
        " ORDER BY " & OrderByClause(strOrderBy)

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30
        ' The sort applies only to the rows carrying this one ID.
        sqlCmd.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)

        'Create the SqlDataAdapter to execute the command
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataTable and fill it
          dtKillDestination = New clsDtKillDestination
          sqlAdapter.Fill(dtKillDestination)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dtKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns the result
  ''' as a Data Set.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataSet( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction _
    ) As clsDsKillDestination

    Dim dsKillDestination As clsDsKillDestination

    Try

      'Create a select SqlCommand with the defined SELECT Statement
      Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30

        'Create the SqlDataAdapter to execute the command
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataSet and fill it
          dsKillDestination = New clsDsKillDestination
          ' Rows go into the data set's table named "KillDestination". Under a different name,
          ' Fill would add a new table to the data set instead of filling that one.
          sqlAdapter.Fill(dsKillDestination, "KillDestination")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dsKillDestination

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns the results
  ''' in a sorted Data Set.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Overloads Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction _
    ) As clsDsKillDestination

    Dim dsKillDestination As clsDsKillDestination

    Try

      'Create a select SqlCommand with the defined SELECT Statement
      Dim strSQL As String = _
        "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]" & _
        " ORDER BY " & OrderByClause(strOrderBy)

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30

        'Create the SqlDataAdapter to execute the command
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataSet and fill it
          dsKillDestination = New clsDsKillDestination
          ' The same table name as GetDataSet is used so that the sorted rows land in the same
          ' typed table.
          sqlAdapter.Fill(dsKillDestination, "KillDestination")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dsKillDestination

  End Function


  ''' --------------------------------------------------------------------------------
  ''' <summary>
  ''' Reads the defined 'KillDestination' table and returns the result
  ''' as a Data Set.
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Friend Shared Function GetDataSet( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsKillDestination

    Dim dsKillDestination As clsDsKillDestination
    Dim sqlParameter As SqlParameter
    Dim lstWhereClauses As Generic.List(Of String)

    Try

      'Create a select SqlCommand and add any parameters passed in
      Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"
      lstWhereClauses = New Generic.List(Of String)
      For Each sqlParameter In aspParams
        If Not sqlParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            sqlParameter.ParameterName)
        End If
        ' As in the non-Like GetDataTable, strings are compared with "=" here, so wildcard
        ' characters are matched literally.
        lstWhereClauses.Add( _
          "[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & _
          "] = " & sqlParameter.ParameterName)
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30
        sqlCmd.Parameters.AddRange(aspParams)

        'Pass the select SqlCommand to the SqlDataAdapter
        Using sqlAdapter As New SqlDataAdapter(sqlCmd)

          'Create the strongly typed DataSet and fill it
          dsKillDestination = New clsDsKillDestination
          ' Filling by table name puts the filtered rows into the typed "KillDestination" table.
          ' With no parameters, every row is loaded.
          sqlAdapter.Fill(dsKillDestination, "KillDestination")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & _
        ex.Message, ex)
    End Try

    Return dsKillDestination

  End Function

#End Region

End Class
