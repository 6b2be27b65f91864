' Reads and writes rows of the PosPriceBreakQuantity table through parameterised SQL for this
' data-access class. The two Update methods run on a connection and transaction that the caller
' owns. Every select opens and closes its own connection from Connection.PcsConnectionString, so
' reads run outside any caller's transaction. The select variants differ only in how they build
' the WHERE and ORDER BY clauses: filter parameters become column comparisons named after each
' parameter, and sort text passes through CheckOrderBy first. ThreadAbortException is always
' rethrown as it is, and any other failure is wrapped in an ApplicationException that begins with
' the class name, a method name and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreakQuantity

  ''' <summary>
  ''' Screens a caller-supplied ORDER BY expression before it is concatenated into a query: only a
  ''' comma-separated list of column names, each optionally followed by ASC or DESC, passes. The
  ''' result is returned as given.
  ''' </summary>
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    ' A Nothing argument skips the pattern test and goes straight to OrderByTerm. Any other string
    ' must match SortListOrBlankPattern, or an ApplicationException is thrown before any SQL is
    ' built or any connection is opened.
    If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
    End If
    ' The checked text goes through OrderByTerm, and the result is what the Sort methods append
    ' directly after ORDER BY.
    Return OrderByTerm(strOrderBy)
  End Function

  'UPDATE Methods______________________________________________________________________________________
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosPriceBreakQuantity)
    Try
      ' Overwrites all four non-key columns from drRow and matches on PriceBreakQuantityID. The
      ' affected-row count from ExecuteNonQuery is not examined, so a key that matches no row
      ' changes nothing and raises no error.
      Dim strSql As String = "UPDATE [PosPriceBreakQuantity]" & _
        " SET [PriceBreakID] = @PriceBreakID" & _
        ", [BreakQuantity] = @BreakQuantity" & _
        ", [PriceEachIncGst] = @PriceEachIncGst" & _
        ", [Active] = @Active" & _
        " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"
      ' The command joins the caller's connection and transaction, so the change commits or rolls
      ' back with the rest of the caller's work. The caller must open the connection and finish
      ' the transaction.
      Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
        cmdUpdate.CommandTimeout = 30
        ' Values are read by field-name constants straight from the row, and a DBNull in the row
        ' is sent as SQL NULL. If the row lacks one of these columns, the indexer throws, and that
        ' error ends up wrapped below.
        cmdUpdate.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakQuantityID)
        cmdUpdate.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
        ' Decimal parameters are added without precision or scale, so the provider infers them
        ' from each value.
        cmdUpdate.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = drRow(FieldNameBreakQuantity)
        cmdUpdate.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = drRow(FieldNamePriceEachIncGst)
        cmdUpdate.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)
        cmdUpdate.ExecuteNonQuery()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      ' Rethrowing the abort unwrapped keeps it from being disguised as an ordinary data error.
      Throw
    Catch ex As Exception
      ' Any other failure, whether from SQL or from reading drRow, is wrapped with the method and
      ' table name, and the original stays as InnerException.
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidPriceBreakQuantityID As Guid, ByVal ParamArray aspParams() As SqlParameter)
    Dim liSql As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        ' Names without '@' are rejected up front, because the column name is derived by stripping
        ' it and the SQL text refers to the parameter by that same name.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' TrimStart removes only leading '@' characters. The rest of the name is placed inside the
        ' brackets as it is, so callers must pass actual column names.
        liSql.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)
      Next
      ' With @BreakQuantity and @Active the statement becomes UPDATE [PosPriceBreakQuantity] SET
      ' [BreakQuantity] = @BreakQuantity, [Active] = @Active WHERE [PriceBreakQuantityID] =
      ' @PriceBreakQuantityID. With no parameters, SET is followed directly by WHERE and the
      ' server rejects the statement, which surfaces as the wrapped ApplicationException.
      Dim strSql As String = "UPDATE [PosPriceBreakQuantity] SET " & String.Join(", ", liSql.ToArray) & " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"
      Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
        cmdUpdate.CommandTimeout = 30
        ' The key parameter is added before the caller's parameters. A caller parameter also named
        ' @PriceBreakQuantityID would declare that name twice, and the statement then fails.
        cmdUpdate.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakQuantityID
        ' AddRange attaches the caller's own SqlParameter objects to this command's collection, so
        ' the same instances cannot then be added to another command.
        cmdUpdate.Parameters.AddRange(aspParams)
        cmdUpdate.ExecuteNonQuery()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
  End Sub

  'SELECT Methods______________________________________________________________________________________
  Friend Shared Function GetDataRow() As clsDrPosPriceBreakQuantity
    Dim drRow As clsDrPosPriceBreakQuantity = Nothing
    Try
      ' There is no WHERE and no ORDER BY, so this returns whichever row the server yields first.
      ' The result is only predictable when the table holds at most one row.
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"
      ' The read opens its own connection instead of taking a caller's, so it does not take part
      ' in any transaction used by the Update methods.
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          Using adSelect As New SqlDataAdapter(cmdSelect)
            Using dt As New clsDtPosPriceBreakQuantity
              adSelect.Fill(dt)
              ' An empty result leaves drRow as Nothing, which callers must test for. Otherwise
              ' the first filled row is returned as the typed row class.
              If dt.Rows.Count > 0 Then
                drRow = dt.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return drRow
  End Function

  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosPriceBreakQuantity
    Dim drRow As clsDrPosPriceBreakQuantity = Nothing
    Try
      Dim liSql As New List(Of String)
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"
      ' A parameter whose value is DBNull produces = NULL, which matches no rows under the
      ' server's default null handling, so filtering on a NULL column returns Nothing.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim strips '@' from both ends, unlike the TrimStart in Update, so a trailing '@' is
        ' also dropped from the column name.
        liSql.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
      Next
      If liSql.Count > 0 Then
        strSql = strSql & " WHERE " & Join(liSql.ToArray, " AND ")
      End If

      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          ' Parameters are attached only after the SQL text is final. Every name used in the text
          ' has a matching parameter here, because both come from the same array.
          cmdSelect.Parameters.AddRange(aspParams)
          Using adSelect As New SqlDataAdapter(cmdSelect)
            Using dt As New clsDtPosPriceBreakQuantity
              adSelect.Fill(dt)
              If dt.Rows.Count > 0 Then
                ' Only the first matching row is returned even when the filter matches several,
                ' and the order among those rows is unspecified.
                drRow = dt.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return drRow
  End Function

  ''' <summary>
  ''' Works like the parameterised GetDataRow, except that string-valued parameters are compared
  ''' with LIKE. The caller therefore puts any % or _ wildcards into the value itself, while
  ''' non-string values, including DBNull, still use =.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosPriceBreakQuantity
    Dim drRow As clsDrPosPriceBreakQuantity = Nothing
    Try
      Dim liSql As New List(Of String)
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The test looks at the .NET type of Value, not at SqlDbType, so a parameter declared as a
        ' character type whose Value is not a String still gets an equality test.
        If TypeOf spParam.Value Is String Then
          liSql.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
        Else
          liSql.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
        End If
      Next
      If liSql.Count > 0 Then
        strSql = strSql & " WHERE " & Join(liSql.ToArray, " AND ")
      End If

      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddRange(aspParams)
          Using adSelect As New SqlDataAdapter(cmdSelect)
            Using dt As New clsDtPosPriceBreakQuantity
              adSelect.Fill(dt)
              If dt.Rows.Count > 0 Then
                drRow = dt.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return drRow
  End Function

  ''' <summary>
  ''' Looks up rows by ID; AddWithValue infers UniqueIdentifier from the Guid. If several rows share
  ''' the ID, only the first is kept, and an ID that matches nothing returns Nothing.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal guidPriceBreakQuantityID As Guid) As clsDrPosPriceBreakQuantity
    Dim drRow As clsDrPosPriceBreakQuantity = Nothing
    Try
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]" & _
        " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
          Using adSelect As New SqlDataAdapter(cmdSelect)
            Using dt As New clsDtPosPriceBreakQuantity
              adSelect.Fill(dt)
              If dt.Rows.Count > 0 Then
                drRow = dt.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return drRow
  End Function

  ''' <summary>
  ''' Returns every row of the table, unsorted. When there are no rows the result is an empty
  ''' clsDtPosPriceBreakQuantity rather than Nothing, because dtData is always assigned before Fill
  ''' and any failure throws instead of returning.
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDtPosPriceBreakQuantity
    Dim dtData As clsDtPosPriceBreakQuantity
    Try
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          Using adSelect As New SqlDataAdapter(cmdSelect)
            ' The table is created inside the adapter block but not placed in a Using, since it is
            ' the return value and must outlive the connection.
            dtData = New clsDtPosPriceBreakQuantity
            adSelect.Fill(dtData)
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  ''' <summary>
  ''' Sorts the whole table by caller-supplied text, which CheckOrderBy validates while the SQL
  ''' string is being built.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosPriceBreakQuantity
    Dim dtData As clsDtPosPriceBreakQuantity
    Try
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]" & _
        " ORDER BY " & CheckOrderBy(strOrderBy)
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          Using adSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsDtPosPriceBreakQuantity
            adSelect.Fill(dtData)
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  ''' <summary>
  ''' Returns every row that satisfies all the parameter equalities, built the same way as in the
  ''' parameterised GetDataRow. With no parameters it returns the same rows as GetDataTable().
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreakQuantity
    Dim dtData As clsDtPosPriceBreakQuantity
    Try
      Dim liSql As New List(Of String)
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        liSql.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
      Next
      If liSql.Count > 0 Then
        strSql = strSql & " WHERE " & Join(liSql.ToArray, " AND ")
      End If

      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddRange(aspParams)
          Using adSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsDtPosPriceBreakQuantity
            adSelect.Fill(dtData)
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  ''' <summary>
  ''' Combines the equality filter with a checked sort.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreakQuantity
    Dim dtData As clsDtPosPriceBreakQuantity
    Try
      Dim liSql As New List(Of String)
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        liSql.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
      Next
      If liSql.Count > 0 Then
        ' The WHERE text must be appended before ORDER BY, because SQL requires the clauses in
        ' that order.
        strSql = strSql & " WHERE " & Join(liSql.ToArray, " AND ")
      End If
      ' The sort text is validated only after the filter loop, so a parameter without '@' is
      ' reported before a bad sort expression. Either error reaches the caller wrapped by the
      ' Catch below.
      strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddRange(aspParams)
          Using adSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsDtPosPriceBreakQuantity
            adSelect.Fill(dtData)
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  ''' <summary>
  ''' Returns all rows that match the mixed LIKE and equality filter described for GetDataRowLike.
  ''' With no parameters it returns the whole table.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreakQuantity
    Dim dtData As clsDtPosPriceBreakQuantity
    Try
      Dim liSql As New List(Of String)
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' A string value with no wildcard characters still goes through LIKE, so characters such
        ' as % and _ in a literal value are read as wildcards.
        If TypeOf spParam.Value Is String Then
          liSql.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
        Else
          liSql.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
        End If
      Next
      If liSql.Count > 0 Then
        strSql = strSql & " WHERE " & Join(liSql.ToArray, " AND ")
      End If

      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddRange(aspParams)
          Using adSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsDtPosPriceBreakQuantity
            adSelect.Fill(dtData)
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  ''' <summary>
  ''' Applies the same LIKE and equality filter as GetDataTableLike, then appends the checked sort
  ''' after the WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreakQuantity
    Dim dtData As clsDtPosPriceBreakQuantity
    Try
      Dim liSql As New List(Of String)
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          liSql.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
        Else
          liSql.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
        End If
      Next
      If liSql.Count > 0 Then
        strSql = strSql & " WHERE " & Join(liSql.ToArray, " AND ")
      End If
      ' As in the other Sort variants, a rejected expression is rewrapped by the Catch below.
      strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddRange(aspParams)
          Using adSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsDtPosPriceBreakQuantity
            adSelect.Fill(dtData)
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  ''' <summary>
  ''' Performs the same ID lookup as GetDataRow(Guid) but returns every matching row as a table,
  ''' which is empty rather than Nothing when the ID matches nothing.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal guidPriceBreakQuantityID As Guid) As clsDtPosPriceBreakQuantity
    Dim dtData As clsDtPosPriceBreakQuantity
    Try
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]" & _
        " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
          Using adSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsDtPosPriceBreakQuantity
            adSelect.Fill(dtData)
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  ''' <summary>
  ''' Filters by ID and then applies the checked sort, so the ORDER BY only orders rows that share
  ''' the given PriceBreakQuantityID.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidPriceBreakQuantityID As Guid) As clsDtPosPriceBreakQuantity
    Dim dtData As clsDtPosPriceBreakQuantity
    Try
      Dim strSql As String = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]" & _
        " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID" & _
        " ORDER BY " & CheckOrderBy(strOrderBy)
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()
        Using cmdSelect As New SqlCommand(strSql, cnDb)
          cmdSelect.CommandTimeout = 30
          ' The WHERE and ORDER BY text is already fixed at this point, so the only parameter the
          ' command needs is the ID.
          cmdSelect.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
          Using adSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsDtPosPriceBreakQuantity
            adSelect.Fill(dtData)
          End Using
        End Using
        cnDb.Close()
      End Using
    Catch ExcThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

End Class
