' Reads rows of the SubOperation table over a caller-supplied SqlClient connection and returns
' them as a typed DataTable, a typed DataSet or a single typed row. Every query selects the same
' thirteen columns. The queries differ in the filter (none, a fldSubOperationID key, or a WHERE
' clause built from the names of caller-supplied SqlParameters) and in whether a caller sort is
' appended once CheckOrderBy accepts it. The Like variants compare String-valued parameters with
' LIKE and all others with =, while the plain parameter variants always use =. Each query method
' creates and disposes its own command and adapter but leaves the connection to the caller, and
' wraps failures other than ThreadAbortException in an ApplicationException that keeps the
' original as its inner exception.
Partial Friend NotInheritable Class clsDbSubOperation

  'Only allows column names, brackets, commas, dots and ASC/DESC keywords in a sort expression
  Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)

    ' Allows only a comma-separated list of column names, each optionally bracketed or dotted and
    ' optionally followed by ASC or DESC, so "[fldSubOperationDate] DESC, fldSubOperationID" passes
    ' while quotes, semicolons, parentheses, dashes and other words are rejected. Nothing skips the
    ' test altogether.
    If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then

      ' The rejected text goes into the message. Every caller runs this check inside its Try, so
      ' the exception reaches the caller wrapped in a second ApplicationException whose message
      ' starts with the method prefix.
      Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

    End If

  End Sub

#Region "GetDataTable"

  ''' <summary>
  ''' Returns a new typed table of SubOperation rows that match every supplied parameter, sorted by
  ''' strOrderBy. String values are matched with LIKE, so a caller can pass wildcards; other values
  ''' are matched with =.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort( _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlClient.SqlConnection, _
  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSubOperation

    ' This is assigned only inside the Using blocks, so the Return below is reached only after
    ' Fill has succeeded; any failure leaves through the Catch blocks instead.
    Dim dtSubOperation As clsDtSubOperation

    Try

      Dim strSql As String
      Dim lstrWhereClauses As New List(Of String)

      ' Fill maps result columns onto the typed table by name, so these names must match the
      ' columns of clsDtSubOperation.
      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation]"

      'Build up a where clause based on the parameters
      For Each spParam As SqlClient.SqlParameter In aspParams

        ' The name is spliced into the SQL text twice, once as the column and once as the
        ' variable. It must therefore carry the '@' that SqlClient uses for parameter names. One
        ' bad name aborts the whole call before any command is created.
        If Not spParam.ParameterName.StartsWith("@") Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        Else

          'If the parameter is for a text field then use 
          'LIKE otherwise use =
          If TypeOf spParam.Value Is String Then

            ' Trim strips '@' from both ends, so "@fldSubOperationProductEAN" with value "590%"
            ' yields "[fldSubOperationProductEAN] LIKE @fldSubOperationProductEAN", which matches
            ' every EAN that starts with 590. A value without % or _ behaves like equality. The
            ' bracketed name is not otherwise checked, so an unknown column fails on the server.
            lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

          Else

            ' Any non-String value, including DBNull, takes this branch. For example, a Long 42
            ' named "@fldProductTypeID" gives "[fldProductTypeID] = @fldProductTypeID".
            lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

          End If

        End If

      Next

      ' With an empty ParamArray no WHERE is added and the whole table is read. Otherwise the
      ' conditions are joined with AND, so a row must satisfy all of them, e.g. "WHERE [a] LIKE @a
      ' AND [b] = @b".
      If lstrWhereClauses.Count > 0 Then

        strSql += " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

      End If

      ' The sort is checked after the filter text is built but before ORDER BY is appended and
      ' before any command exists. A rejected sort therefore never reaches the database.
      CheckOrderBy(strOrderBy)

      ' The leading space is needed because the text built so far ends with a table or parameter
      ' name and no trailing space.
      strSql += " ORDER BY " & OrderByTerm(strOrderBy)

      ' The command is disposed here, but the connection is neither opened nor closed by this
      ' code. Fill opens a closed connection and closes it again afterwards, and it leaves an
      ' already open connection open.
      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        ' This timeout is in seconds and applies to the single query run by Fill.
        sqlcomSelect.CommandTimeout = 30

        ' The caller's own SqlParameter objects are attached to this command. SqlClient allows a
        ' parameter to belong to only one collection, so the same instances cannot be added to
        ' another command unless they are removed first. Values travel as typed parameters, never
        ' as SQL text.
        sqlcomSelect.Parameters.AddRange(aspParams)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          ' Each call returns a new table that the caller owns.
          dtSubOperation = New clsDtSubOperation

          ' A filter that matches nothing leaves the table with zero rows rather than returning
          ' Nothing.
          sdaSubOperation.Fill(dtSubOperation)

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      ' Every other failure is wrapped here, including the '@' and sort checks above and SQL
      ' errors. The inner message is appended to the prefix and the original exception is kept as
      ' InnerException.
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dtSubOperation

  End Function

  ''' <summary>
  ''' Reads the rows whose fldSubOperationID equals the given key into a new typed table, in
  ''' whatever order the server returns them.
  ''' </summary>
  Friend Shared Function GetDataTable( _
  ByVal scConnection As SqlClient.SqlConnection, _
  ByVal lngfldSubOperationID As Long) As clsDtSubOperation

    Dim dtSubOperation As clsDtSubOperation

    Try

      Dim strSql As String

      ' The key filter is fixed in the text, and only its value comes from the caller, through the
      ' parameter added below.
      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation] " & _
        "WHERE " & _
          "[fldSubOperationID] = @fldSubOperationID"

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        ' AddWithValue infers the SQL type from the Long argument, so the key is sent as a bigint.
        sqlcomSelect.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dtSubOperation = New clsDtSubOperation

          ' A key that does not exist gives an empty table, not Nothing.
          sdaSubOperation.Fill(dtSubOperation)

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dtSubOperation

  End Function

  ''' <summary>
  ''' Same as GetDataTable by key, with rows ordered by strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlClient.SqlConnection, _
  ByVal lngfldSubOperationID As Long) As clsDtSubOperation

    Dim dtSubOperation As clsDtSubOperation

    Try

      Dim strSql As String

      ' Here the check runs before the SQL text is built. The sort is the only caller-supplied
      ' text spliced into this query.
      CheckOrderBy(strOrderBy)

      ' The trailing space after @fldSubOperationID keeps ORDER BY from running into the parameter
      ' name.
      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation] " & _
        "WHERE " & _
          "[fldSubOperationID] = @fldSubOperationID " & _
        "ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dtSubOperation = New clsDtSubOperation

          sdaSubOperation.Fill(dtSubOperation)

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dtSubOperation

  End Function

#End Region

#Region "GetDataSet"

  ''' <summary>
  ''' Reads the whole SubOperation table, unfiltered and unsorted, into a new typed DataSet.
  ''' </summary>
  Friend Shared Function GetDataSet( _
  ByVal scConnection As SqlClient.SqlConnection) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation]"

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          ' Fill puts the rows into the dataset's table named SubOperation, creating that table if
          ' the dataset has none of that name.
          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

  ''' <summary>
  ''' Reads the whole table into a new typed DataSet, ordered by strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlClient.SqlConnection) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String

      ' A rejected sort throws before the command is created.
      CheckOrderBy(strOrderBy)

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation] " & _
        "ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

  ''' <summary>
  ''' Like the Like variants, but every parameter is compared with =, strings included. A value such
  ''' as "590%" therefore matches only that literal text, not a prefix.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String
      Dim lstrWhereClauses As New List(Of String)


      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation]"

      'Build up a where clause based on the parameters
      For Each spParam As SqlClient.SqlParameter In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        Else

          ' For example, "@fldOperatorCode" gives "[fldOperatorCode] = @fldOperatorCode". Nothing
          ' here depends on the value's type.
          lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

        End If

      Next

      If lstrWhereClauses.Count > 0 Then

        strSql += " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

      End If

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddRange(aspParams)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

  ''' <summary>
  ''' Equality filter on every parameter as in GetDataSet above, then ordered by strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String
      Dim lstrWhereClauses As New List(Of String)

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation]"

      'Build up a where clause based on the parameters
      For Each spParam As SqlClient.SqlParameter In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        Else

          lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

        End If

      Next

      If lstrWhereClauses.Count > 0 Then

        strSql += " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

      End If

      ' Checked after the WHERE text is built but before it is sent, so a rejected sort costs no
      ' round trip.
      CheckOrderBy(strOrderBy)

      strSql += " ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddRange(aspParams)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do Nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

  ''' <summary>
  ''' The DataSet counterpart of GetDataTableLikeSort without the sort. String values use LIKE and
  ''' all other values use =.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String
      Dim lstrWhereClauses As New List(Of String)

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation]"

      'Build up a where clause based on the parameters
      For Each spParam As SqlClient.SqlParameter In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        Else

          ' The choice depends on the runtime type of Value, not on the parameter's SqlDbType. A
          ' number passed as a String still gets LIKE.
          If TypeOf spParam.Value Is String Then

            lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

          Else

            lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

          End If

        End If

      Next

      If lstrWhereClauses.Count > 0 Then

        strSql += " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

      End If

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddRange(aspParams)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

  ''' <summary>
  ''' The DataSet counterpart of GetDataTableLikeSort, combining the LIKE/= filter with a checked
  ''' ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String
      Dim lstrWhereClauses As New List(Of String)

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation]"

      'Build up a where clause based on the parameters
      For Each spParam As SqlClient.SqlParameter In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        Else

          If TypeOf spParam.Value Is String Then

            lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

          Else

            lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

          End If

        End If

      Next

      If lstrWhereClauses.Count > 0 Then

        strSql += " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

      End If

      CheckOrderBy(strOrderBy)

      strSql += " ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddRange(aspParams)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do Nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

  ''' <summary>
  ''' Reads the rows for one fldSubOperationID into a new typed DataSet. An unknown key leaves the
  ''' SubOperation table empty.
  ''' </summary>
  Friend Shared Function GetDataSet( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal lngfldSubOperationID As Long) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation] " & _
        "WHERE " & _
          "[fldSubOperationID] = @fldSubOperationID"

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

  ''' <summary>
  ''' Key lookup into a DataSet as above, ordered by strOrderBy, which is checked before the SQL is
  ''' built.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal lngfldSubOperationID As Long) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String

      CheckOrderBy(strOrderBy)

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation] " & _
        "WHERE " & _
          "[fldSubOperationID] = @fldSubOperationID " & _
        "ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

#End Region

#Region "GetRecord"
  ''' <summary>
  ''' Runs the same query and returns the same shape as GetDataSet by key. Only the error message
  ''' prefix differs.
  ''' </summary>
  Friend Shared Function GetRecord( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal lngfldSubOperationID As Long) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation] " & _
        "WHERE " & _
          "[fldSubOperationID] = @fldSubOperationID"

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetRecord: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

  ''' <summary>
  ''' Same query and result as GetDataSet with a ParamArray (equality on every parameter), with the
  ''' GetRecord prefix on errors.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String
      Dim lstrWhereClauses As New List(Of String)

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation]"

      'Build up a where clause based on the parameters
      For Each spParam As SqlClient.SqlParameter In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        Else

          lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

        End If

      Next

      If lstrWhereClauses.Count > 0 Then

        strSql += " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

      End If

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddRange(aspParams)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetRecord: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

  ''' <summary>
  ''' Same query and result as GetDataSetLike (LIKE for strings, = otherwise), with the GetRecord
  ''' prefix on errors.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation

    Dim dsSubOperation As clsDsSubOperation

    Try

      Dim strSql As String
      Dim lstrWhereClauses As New List(Of String)

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation]"

      'Build up a where clause based on the parameters
      For Each spParam As SqlClient.SqlParameter In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then

          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        Else

          If TypeOf spParam.Value Is String Then

            lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

          Else

            lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

          End If

        End If

      Next

      If lstrWhereClauses.Count > 0 Then

        strSql += " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

      End If

      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection)

        sqlcomSelect.CommandTimeout = 30

        sqlcomSelect.Parameters.AddRange(aspParams)

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          dsSubOperation = New clsDsSubOperation

          sdaSubOperation.Fill(dsSubOperation, "SubOperation")

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbSubOperation.GetRecord: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return dsSubOperation

  End Function

#End Region

#Region "GetDataRow"
  ''' <summary>
  ''' Returns the first row of the unfiltered SubOperation table read inside the given transaction,
  ''' or Nothing when the table is empty.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrSubOperation

    ' Starting from Nothing is what makes an empty result return Nothing instead of failing.
    Dim drSubOperation As clsDrSubOperation = Nothing

    Try

      Dim strSql As String

      strSql = _
        "SELECT " & _
          "[fldSubOperationID], " & _
          "[fldSubOperationDate], " & _
          "[fldSubOperationWeight], " & _
          "[fldOperatorCode], " & _
          "[fldProductTypeID], " & _
          "[fldSubOperationTransactionID], " & _
          "[fldSubOperationKillNumber], " & _
          "[fldSubOperationProductEAN], " & _
          "[fldSubOperationProcessed], " & _
          "[fldSubOperationCount], " & _
          "[fldSubOperationExported], " & _
          "[fldSubOperationProductCode], " & _
          "[SubOperationMachineName] " & _
        "FROM " & _
          "[SubOperation]"

      ' SqlClient requires a command on a connection that has a pending local transaction to carry
      ' that transaction. Passing stTransaction lets this read run inside the caller's unit of
      ' work.
      Using sqlcomSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        sqlcomSelect.CommandTimeout = 30

        Using sdaSubOperation As New SqlClient.SqlDataAdapter(sqlcomSelect)

          ' The temporary table is disposed when this block ends, and only the row taken from it
          ' is kept.
          Using dtSubOperation As New clsDtSubOperation

            sdaSubOperation.Fill(dtSubOperation)

            ' With no WHERE or ORDER BY, row 0 is whichever row the server returns first, and all
            ' other rows are read and then dropped.
            If dtSubOperation.Rows.Count > 0 Then

              ' CType throws InvalidCastException if the table produced a row of another type.
              ' That exception is wrapped by the handler below.
              drSubOperation = CType(dtSubOperation.Rows(0), clsDrSubOperation)
            End If

          End Using

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      'Do nothing

      Throw

    Catch ex As Exception

      ' Wraps SQL, cast and connection errors alike, keeping the original as InnerException.
      Throw New ApplicationException("clsDbSubOperation.GetDataRow: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    ' This is Nothing when the table held no rows.
    Return drSubOperation

  End Function

#End Region

End Class
