' Reads rows of the Access table on a connection and transaction that the caller supplies, and
' returns them as a single row, a table or a dataset. Each method builds the SELECT text first.
' Some add a WHERE clause made from the caller's SqlParameter names. Sorted variants then add an
' ORDER BY that CheckAccessOrderBy has checked. The command runs through a SqlDataAdapter with a
' 30-second timeout. Filter values reach the server only as parameter values, while column names
' come from parameter names and sort text has to pass a pattern check. Any failure except a thread
' abort is rethrown as an ApplicationException that keeps the original exception as its inner
' exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports VB = Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbAccess
#Region " SELECT [Access] Methods..."

  ''' <summary>
  ''' Returns the first row of an unfiltered, unordered SELECT of the whole table, or Nothing when
  ''' the table has no rows. Without an ORDER BY the server decides which row comes first.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrAccess
    Dim drToReturn As clsDrAccess = Nothing
    Try
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      ' Passing stTransaction enlists the command in the caller's transaction. SqlClient refuses
      ' to run a command whose transaction differs from the one pending on scConnection, so a
      ' caller with no transaction passes Nothing.
      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        ' The timeout is in seconds, and every method in this file uses the same value.
        scmSelect.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scmSelect)

          Using dtAccess As New clsDtAccess
            ' Fill loads every row the query returns, even though only the first one is kept.
            sdaAdapter.Fill(dtAccess)
            If dtAccess.Rows.Count > 0 Then
              drToReturn = dtAccess.Rows(0)
            End If
          End Using

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      ' This handler comes before the general one, so a thread abort goes up unchanged instead of
      ' being wrapped in an ApplicationException.
      Throw

    Catch ex As Exception
      ' SQL and connection errors are rethrown with the table name in the message. The original
      ' exception is kept as the inner exception, so its stack trace survives.
      Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try

    ' The result is Nothing when no row matched, so callers must test for it before they use the
    ' row.
    Return drToReturn

  End Function

  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrAccess
    Dim drToReturn As clsDrAccess = Nothing
    Try
      Dim strWhere As New List(Of String)
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      ' Add parameter to the WHERE clause
      For Each spParam As SqlParameter In aspParams
        ' The check runs before any SQL is built. The parameter name is also the placeholder in
        ' the SQL text, and a placeholder without '@' would not refer to the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim removes '@' from both ends of the name. For example, "@fldAccessID" gives
        ' "[fldAccessID] = @fldAccessID". The column part is spliced into the SQL text, so it must
        ' name a real column of Access.
        strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
      Next

      If strWhere.Count > 0 Then
        ' For example, @fldAccessID and @fldAccessActive give " WHERE [fldAccessID] = @fldAccessID
        ' AND [fldAccessActive] = @fldAccessActive". The conditions are joined with AND, so every
        ' one must hold.
        strSql &= " WHERE " & VB.Join(strWhere.ToArray, " AND ")
      End If

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        ' The caller's parameter objects are attached to this command. Their values are sent apart
        ' from the SQL text and are not spliced into it.
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)

          Using dtAccess As New clsDtAccess
            sdaAdapter.Fill(dtAccess)
            If dtAccess.Rows.Count > 0 Then
              ' Only the first matching row is returned, even when several rows match the filter.
              drToReturn = dtAccess.Rows(0)
            End If
          End Using

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try

    Return drToReturn

  End Function

  ''' <summary>
  ''' Works like the filtered GetDataRow, except that string-valued parameters compare with LIKE.
  ''' Wildcards must therefore be inside the value, for example "%Admin%", and a string with no
  ''' wildcard behaves like an equality test.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrAccess
    Dim drToReturn As clsDrAccess = Nothing
    Try
      Dim strWhere As New List(Of String)
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      ' Add parameter to the WHERE clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' TypeOf tests the value at run time. A value of Nothing or DBNull is not a String, so it
        ' takes the '=' branch.
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next

      If strWhere.Count > 0 Then
        strSql &= " WHERE " & VB.Join(strWhere.ToArray, " AND ")
      End If

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)

          Using dtAccess As New clsDtAccess
            sdaAdapter.Fill(dtAccess)
            If dtAccess.Rows.Count > 0 Then
              drToReturn = dtAccess.Rows(0)
            End If
          End Using

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try

    Return drToReturn

  End Function

  ''' <summary>
  ''' Looks a row up by fldAccessID. AddWithValue infers a bigint parameter from the Long argument.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAccessID As Long) As clsDrAccess
    Dim drToReturn As clsDrAccess = Nothing
    Try
      ' The WHERE clause is fixed here, so no parameter name has to be checked.
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access] WHERE [fldAccessID] = @fldAccessID"
      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)

          Using dtAccess As New clsDtAccess
            sdaAdapter.Fill(dtAccess)
            If dtAccess.Rows.Count > 0 Then
              drToReturn = dtAccess.Rows(0)
            End If
          End Using

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try

    Return drToReturn

  End Function

  ''' <summary>
  ''' Returns every row in a new table. An empty Access table gives an empty table, not Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtAccess
    Dim dtToReturn As clsDtAccess
    Try
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          ' The table is created inside the Using block. If an error occurs, the Catch rethrows
          ' it, so the Return line is never reached with an unassigned value.
          dtToReturn = New clsDtAccess
          sdaAdapter.Fill(dtToReturn)
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dtToReturn

  End Function

  ''' <summary>
  ''' Returns all rows sorted. strOrderBy is placed in the SQL text as it stands once
  ''' CheckAccessOrderBy accepts it, so it must consist of column names, each with an optional ASC
  ''' or DESC.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtAccess
    Dim dtToReturn As clsDtAccess
    Try
      ' A null or blank strOrderBy becomes "(SELECT NULL)", so the statement still ends in a valid
      ' ORDER BY.
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access] ORDER BY " & CheckAccessOrderBy(strOrderBy)

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dtToReturn = New clsDtAccess
          sdaAdapter.Fill(dtToReturn)
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dtToReturn

  End Function

  ''' <summary>
  ''' The table form of the equality filter, using the same parameter-name-to-column rule. With no
  ''' parameters it returns all rows.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtAccess
    Dim dtToReturn As clsDtAccess
    Try
      Dim strWhere As New List(Of String)
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      ' Add parameter to the WHERE clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Each parameter adds one AND condition, so passing the same name twice would give a
        ' duplicate placeholder.
        strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
      Next

      If strWhere.Count > 0 Then
        strSql &= " WHERE " & VB.Join(strWhere.ToArray, " AND ")
      End If

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dtToReturn = New clsDtAccess
          ' If nothing matches, the result is an empty table rather than Nothing.
          sdaAdapter.Fill(dtToReturn)
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dtToReturn

  End Function

  ''' <summary>
  ''' Combines the equality filter with the checked sort.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtAccess
    Dim dtToReturn As clsDtAccess
    Try
      Dim strWhere As New List(Of String)
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      ' Add parameter to the WHERE clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
      Next

      If strWhere.Count > 0 Then
        strSql &= " WHERE " & VB.Join(strWhere.ToArray, " AND ")
      End If
      ' ORDER BY has to come after WHERE in SQL, so it is added only once the WHERE clause is
      ' complete. With no parameters it follows the FROM clause directly.
      strSql &= " ORDER BY " & CheckAccessOrderBy(strOrderBy)

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dtToReturn = New clsDtAccess
          sdaAdapter.Fill(dtToReturn)
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dtToReturn

  End Function

  ''' <summary>
  ''' The table form of the LIKE filter: strings compare with LIKE and all other values with '='.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtAccess
    Dim dtToReturn As clsDtAccess
    Try

      Dim strWhere As New List(Of String)
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      ' Add parameter to the WHERE clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' For example, @fldAccessDescription = "Op%" and @fldAccessActive = True give
        ' "[fldAccessDescription] LIKE @fldAccessDescription AND [fldAccessActive] =
        ' @fldAccessActive".
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next

      If strWhere.Count > 0 Then
        strSql &= " WHERE " & VB.Join(strWhere.ToArray, " AND ")
      End If

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dtToReturn = New clsDtAccess
          sdaAdapter.Fill(dtToReturn)
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dtToReturn

  End Function

  ''' <summary>
  ''' The LIKE filter combined with the checked sort, built in the same order: WHERE first, then
  ''' ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtAccess
    Dim dtToReturn As clsDtAccess
    Try
      Dim strWhere As New List(Of String)
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      ' Add parameter to the WHERE clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next

      If strWhere.Count > 0 Then
        strSql &= " WHERE " & VB.Join(strWhere.ToArray, " AND ")
      End If
      ' The sort text is checked only after the WHERE clause is built, so a bad sort still fails
      ' before anything is sent to the server.
      strSql &= " ORDER BY " & CheckAccessOrderBy(strOrderBy)

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dtToReturn = New clsDtAccess
          sdaAdapter.Fill(dtToReturn)
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dtToReturn

  End Function

  ''' <summary>
  ''' Returns the rows whose fldAccessID equals the argument, as a table that is empty when nothing
  ''' matches.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAccessID As Long) As clsDtAccess
    Dim dtToReturn As clsDtAccess
    Try
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access] WHERE [fldAccessID] = @fldAccessID"
      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dtToReturn = New clsDtAccess
          sdaAdapter.Fill(dtToReturn)
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dtToReturn

  End Function

  ''' <summary>
  ''' Sorts the rows that match the key. The ORDER BY follows the fixed WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAccessID As Long) As clsDtAccess
    Dim dtToReturn As clsDtAccess
    Try
      ' CheckAccessOrderBy runs while the string is built, so an invalid sort throws before the
      ' command is created.
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access] WHERE [fldAccessID] = @fldAccessID ORDER BY " & CheckAccessOrderBy(strOrderBy)
      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dtToReturn = New clsDtAccess
          sdaAdapter.Fill(dtToReturn)
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dtToReturn

  End Function

  ''' <summary>
  ''' Returns every row inside a new dataset.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsAccess
    Dim dsToReturn As clsDsAccess
    Try
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dsToReturn = New clsDsAccess
          ' Fill loads the rows into the dataset table named "Access" if one exists, and otherwise
          ' creates a table with that name.
          sdaAdapter.Fill(dsToReturn, "Access")
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dsToReturn
  End Function

  ''' <summary>
  ''' The dataset form of the sorted read of all rows.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsAccess
    Dim dsToReturn As clsDsAccess
    Try
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access] ORDER BY " & CheckAccessOrderBy(strOrderBy)

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dsToReturn = New clsDsAccess
          sdaAdapter.Fill(dsToReturn, "Access")
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dsToReturn

  End Function

  ''' <summary>
  ''' The dataset form of the equality filter. With no parameters it returns all rows.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsAccess
    Dim dsToReturn As clsDsAccess
    Try
      Dim strWhere As New List(Of String)
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      ' Add parameter to the WHERE clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
      Next

      If strWhere.Count > 0 Then
        strSql &= " WHERE " & VB.Join(strWhere.ToArray, " AND ")
      End If

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dsToReturn = New clsDsAccess
          ' The rows go into the table named "Access", as in the unfiltered dataset read.
          sdaAdapter.Fill(dsToReturn, "Access")
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dsToReturn

  End Function

  ''' <summary>
  ''' The dataset form of the equality filter combined with the checked sort.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsAccess
    Dim dsToReturn As clsDsAccess
    Try
      Dim strWhere As New List(Of String)
      Dim strSql As String = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] FROM [Access]"

      ' Add parameter to the WHERE clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
      Next

      If strWhere.Count > 0 Then
        strSql &= " WHERE " & VB.Join(strWhere.ToArray, " AND ")
      End If
      ' The sort is added after the WHERE clause, as in the table variant.
      strSql &= " ORDER BY " & CheckAccessOrderBy(strOrderBy)

      Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          dsToReturn = New clsDsAccess
          sdaAdapter.Fill(dsToReturn, "Access")
        End Using

      End Using
    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)

    End Try
    Return dsToReturn

  End Function

  ' Only column names, each optionally followed by ASC or DESC, are allowed in the ORDER BY clause
  Private Shared Function CheckAccessOrderBy(ByVal strOrderBy As String) As String
    ' Null, empty or whitespace text gives a constant sort expression, so the rows stay unsorted.
    If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
    ' Each item is a word-character name with optional brackets, an optional dotted prefix and an
    ' optional ASC or DESC, and items are separated by commas. For example, "fldAccessDescription
    ' DESC, [fldAccessID]" passes, but "fldAccessID; DELETE" fails because ';' and a second word
    ' after the name are not allowed.
    If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
      ' Rejected text is reported to the caller, and no query runs.
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If
    ' The accepted text is returned unchanged, so its original brackets, case and spacing stay in
    ' the SQL.
    Return strOrderBy
  End Function

#End Region

End Class
