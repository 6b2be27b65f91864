Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreak

#Region "Methods: Data Retrieval"

  ' Columns that may appear in an ORDER BY clause.
  Private Shared ReadOnly mastrSortColumns() As String = {"PriceBreakID", "Name", "CategoryID", "TypeID", "LocationID", "Grade", "Package", _
                                                           "ShelfSize", "StartDate", "EndDate", "AvailableDays", "Active"}

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Checks that an ORDER BY clause only names columns of this table,
  '''   each optionally followed by ASC or DESC.
  ''' </summary>
  ''' <param name="strOrderBy">ORDER BY clause to check.</param>
  ''' <returns>The checked ORDER BY clause.</returns>
  ''' -------------------------------------------------------------------
  Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String

    ' A null clause is rejected here. An empty string gets past this check but fails below,
    ' because it splits into one term that has no words.
    If strOrderBy Is Nothing Then Throw New ApplicationException("Invalid ORDER BY clause.")
    ' Each comma-separated term is checked on its own, so a trailing or doubled comma gives an
    ' empty term, which is rejected. For example, "[PosPriceBreak].[Name] DESC, StartDate" gives
    ' two terms, and both are accepted.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Trim removes whitespace at the ends of a term, but words are split on spaces only. A tab
      ' or line break between two words stays inside a word, and that word then fails the column
      ' or direction check.
      Dim astrWords() As String = strTerm.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
      ' A term must be a column alone or a column followed by one direction word. "Name ASC DESC"
      ' has three words and is rejected.
      If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

      ' The first word is the column. Any qualifier and brackets are peeled off below before the
      ' list lookup, but the text that reaches the SQL keeps them.
      Dim strColumn As String = astrWords(0)
      ' The table qualifier is accepted in any letter case, with or without brackets, and is
      ' removed before the column lookup.
      If strColumn.StartsWith("[PosPriceBreak].", StringComparison.OrdinalIgnoreCase) Then
        strColumn = strColumn.Substring("[PosPriceBreak].".Length)
      ElseIf strColumn.StartsWith("PosPriceBreak.", StringComparison.OrdinalIgnoreCase) Then
        strColumn = strColumn.Substring("PosPriceBreak.".Length)
      End If
      ' Brackets are stripped only when something lies between them, so "[]" stays as it is and
      ' fails the lookup. Only one pair is removed: "[[Name]]" becomes "[Name]", which is not in
      ' the list.
      If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
      ' The lookup ignores case, so "name" and "NAME" both pass. A column can be sorted on only if
      ' it is listed in mastrSortColumns, so a new sortable column must be added there too.
      If Not mastrSortColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

      ' The optional second word must be ASC or DESC, in any letter case.
      If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
    Next
    ' The caller's text is returned unchanged rather than rebuilt from the checked parts. Apart
    ' from the accepted words, it can hold only commas, spaces and whitespace at the ends of
    ' terms.
    Return strOrderBy

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a row strongly-typed to the contained fields.
  '''   If more than one row is returned by the query, only the first is 
  '''   returned. (Doesn't set any WHERE clause.)
  ''' </summary>
  ''' <returns>clsDbPosPriceBreak.clsDrPosPriceBreak</returns>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataRow() As clsDbPosPriceBreak.clsDrPosPriceBreak

    ' Declare a strongly-typed row.
    Dim drPosPriceBreak As clsDrPosPriceBreak = Nothing
    ' With no WHERE and no ORDER BY, the first row is whichever the server returns first. Repeated
    ' calls need not return the same record when the table holds more than one.
    Try

      ' Define the SQL to select the row.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak]"

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          ' 30 seconds. A query that runs longer raises a SqlException, which the Catch below
          ' wraps.
          cmd.CommandTimeout = 30

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            Using dt As New clsDtPosPriceBreak
              ' Fill matches result columns to the typed table's columns by name, so the SELECT
              ' list must keep the column names the typed table defines.
              da.Fill(dt)

              ' If a record is returned...
              If (dt.Rows.Count > 0) Then
                ' Only the first row is kept. When nothing is returned, the method returns Nothing
                ' rather than throwing.
                drPosPriceBreak = dt.Rows(0)
              End If
            End Using
          End Using
        End Using
        ' This Close covers the normal path only. End Using also closes the connection when Open
        ' or Fill throws.
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      ' A thread abort is rethrown as it is, so it is not wrapped in the ApplicationException
      ' below.
      Throw
    Catch ex As Exception
      ' Every other failure, whether connection, timeout or SQL error, becomes an
      ' ApplicationException that names the method and table and keeps the original as
      ' InnerException.
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataRow: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    ' Nothing when no row was returned.
    Return drPosPriceBreak

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a row strongly-typed to the contained fields.
  '''   If more than one row is returned by the query, only the first is 
  '''   returned.
  ''' </summary>
  ''' <param name="aspParams">SQL parameter containing the values with 
  '''   which to search for rows.</param>
  ''' <returns>clsDbPosPriceBreak.clsDrPosPriceBreak</returns>
  ''' <remarks>
  '''   The field names of each parameter must be equal to the fields
  '''   in this table including the proceeding "@" sign that identifies
  '''   the parameter.
  ''' </remarks>
  ''' <example> 
  ''' <code>
  '''   Dim aspParams(1) As SqlParameter
  '''   aspParams(0) = New SqlParameter("@FieldName1", FieldValue1)
  '''   aspParams(1) = New SqlParameter("@FieldName2", FieldValue2)
  '''   Dim drWhere As clsDbPosPriceBreak.clsDrPosPriceBreak
  '''   drWhere = clsDbPosPriceBreak.GetDataRow(aspParams)
  ''' </code>
  ''' </example>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbPosPriceBreak.clsDrPosPriceBreak

    ' Called with no parameters, this builds no WHERE clause and returns the first row of the
    ' whole table in server order.
    Dim drPosPriceBreak As clsDrPosPriceBreak = Nothing
    Try

      ' Initialize the WHERE clause.
      Dim astrWhere As New List(Of String)

      ' Define the SQL to select the row.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak]"

      ' Parse the parameters to build the WHERE clause.
      For Each sp As SqlParameter In aspParams
        ' A name without a leading "@" stops the call before any connection opens. The Catch below
        ' wraps this exception as well, so callers find it as the InnerException. A parameter with
        ' no name fails here too and is wrapped the same way.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        ' The name without its "@" becomes the bracketed column, so "@Grade" gives "[Grade] =
        ' @Grade". Conditions are joined with AND, so a row must match every parameter. A name
        ' that is not a column of this table fails at the server and is reported through the
        ' Catch. A DBNull value gives a comparison with NULL, which matches no row under the usual
        ' ANSI_NULLS ON setting.
        astrWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
      Next

      ' Complete the WHERE clause and add it to the SQL statement.
      If (astrWhere.Count > 0) Then strSql &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        ' The caller's SqlParameter objects are added to this command's collection. ADO.NET lets a
        ' parameter belong to only one collection at a time, so each call needs its own parameter
        ' objects.
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Add the Parameters.
          cmd.Parameters.AddRange(aspParams)

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            Using dt As New clsDtPosPriceBreak
              da.Fill(dt)

              ' If a record is returned...
              If (dt.Rows.Count > 0) Then
                drPosPriceBreak = dt.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataRow: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return drPosPriceBreak

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a row strongly-typed to the contained fields.
  '''   If more than one row is returned by the query, only the first is 
  '''   returned.
  '''   Utilizes LIKE clauses.
  ''' </summary>
  ''' <param name="aspParams">SQL parameter containing the values with 
  '''   which to search for rows.</param>
  ''' <returns>clsDbPosPriceBreak.clsDrPosPriceBreak</returns>
  ''' <remarks>
  '''   The field names of each parameter must be equal to the fields
  '''   in this table including the proceeding "@" sign that identifies
  '''   the parameter.
  ''' </remarks>
  ''' <example> 
  ''' <code>
  '''   Dim aspParams(1) As SqlParameter
  '''   aspParams(0) = New SqlParameter("@FieldName1", FieldValue1)
  '''   aspParams(1) = New SqlParameter("@FieldName2", FieldValue2)
  '''   Dim drWhere As clsDbPosPriceBreak.clsDrPosPriceBreak
  '''   drWhere = clsDbPosPriceBreak.GetDataRowLike(aspParams)
  ''' </code>
  ''' </example>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbPosPriceBreak.clsDrPosPriceBreak

    Dim drPosPriceBreak As clsDrPosPriceBreak = Nothing
    Try

      ' Initialize the WHERE clause.
      Dim aastrWhere As New List(Of String)

      ' Define the SQL to select the row.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak]"

      ' Parse the parameters to build the WHERE clause.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        ' Only String values use LIKE, so "%" and "_" in them act as wildcards, and a value
        ' without them matches much as an exact comparison would. Non-string values, including
        ' DBNull, SqlString and Char, are compared with "=".
        If TypeOf sp.Value Is String Then
          ' "@Name" with the value "Rose%" gives "[Name] LIKE @Name", which matches every name
          ' that starts with "Rose".
          aastrWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
        Else
          aastrWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
        End If
      Next

      ' Complete the WHERE clause and add it to the SQL statement.
      If (aastrWhere.Count > 0) Then strSql &= " WHERE " & Join(aastrWhere.ToArray(), " AND ")

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Add the Parameters.
          cmd.Parameters.AddRange(aspParams)

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            Using dt As New clsDtPosPriceBreak
              da.Fill(dt)

              ' If a record is returned...
              If (dt.Rows.Count > 0) Then
                ' Only the first match is kept, and with no ORDER BY it may differ between calls
                ' when several rows match the pattern.
                drPosPriceBreak = dt.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataRow: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return drPosPriceBreak

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a row strongly-typed to the contained fields.
  '''   Utilizes the primary key in the WHERE clause.
  ''' </summary>
  ''' <param name="guidPriceBreakID">Value of primary key of row to
  '''   retrieve.</param>
  ''' <returns>clsDbPosPriceBreak.clsDrPosPriceBreak</returns>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal guidPriceBreakID As Guid) As clsDbPosPriceBreak.clsDrPosPriceBreak

    Dim drPosPriceBreak As clsDrPosPriceBreak = Nothing
    Try

      ' Define the SQL to select the row.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak] " & _
                             "WHERE [PriceBreakID] = @PriceBreakID"

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        ' AddWithValue takes the SQL type from the Guid, so the key reaches the server as a
        ' uniqueidentifier parameter rather than as text in the SQL.
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Add the parameters.
          cmd.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            Using dt As New clsDtPosPriceBreak()
              da.Fill(dt)

              ' If a record is returned...
              If (dt.Rows.Count > 0) Then
                ' Nothing when no row has this key.
                drPosPriceBreak = dt.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataRow: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return drPosPriceBreak

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a table, strongly-typed to the contained
  '''   fields.
  ''' </summary>
  ''' <returns>clsDbPosPriceBreak.clsDtPosPriceBreak</returns>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataTable() As clsDbPosPriceBreak.clsDtPosPriceBreak

    ' dt is assigned only inside the Try. Every path that leaves the Try without assigning it
    ' throws, so the Return below never sees it unset.
    Dim dt As clsDtPosPriceBreak
    Try

      ' Define the SQL to select the rows.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak]"

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            dt = New clsDtPosPriceBreak
            ' An empty result leaves an empty table, not Nothing.
            da.Fill(dt)

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return dt

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a table, strongly-typed to the contained
  '''   fields.
  ''' </summary>
  ''' <returns>clsDbPosPriceBreak.clsDtPosPriceBreak</returns>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbPosPriceBreak.clsDtPosPriceBreak

    Dim dt As clsDtPosPriceBreak
    ' ValidatedOrderBy runs while strSql is being built, inside the Try and before the connection
    ' opens. A bad clause therefore costs no round trip and reaches the caller wrapped in an
    ' ApplicationException.
    Try

      ' Define the SQL to select the rows.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak] " & _
                             "ORDER BY " & ValidatedOrderBy(strOrderBy)

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            dt = New clsDtPosPriceBreak
            da.Fill(dt)

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return dt

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a table, strongly-typed to the contained
  '''   fields.
  ''' </summary>
  ''' <param name="aspParams">SQL parameter containing the values with 
  '''   which to search for rows.</param>
  ''' <returns>clsDbPosPriceBreak.clsDtPosPriceBreak</returns>
  ''' <remarks>
  '''   The field names of each parameter must be equal to the fields
  '''   in this table including the proceeding "@" sign that identifies
  '''   the parameter.
  ''' </remarks>
  ''' <example> 
  ''' <code>
  '''   Dim aspParams(1) As SqlParameter
  '''   aspParams(0) = New SqlParameter("@FieldName1", FieldValue1)
  '''   aspParams(1) = New SqlParameter("@FieldName2", FieldValue2)
  '''   Dim dt As clsDbPosPriceBreak.clsDtPosPriceBreak
  '''   dt = clsDbPosPriceBreak.GetDataTable(aspParams)
  ''' </code>
  ''' </example>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbPosPriceBreak.clsDtPosPriceBreak

    Dim dt As clsDtPosPriceBreak
    Try

      ' Initialize the WHERE clause.
      Dim aastrWhere As New List(Of String)

      ' Define the SQL to select the rows.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak]"

      ' Parse the parameters to build the WHERE clause.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        ' Same rule as the exact-match GetDataRow: "@Name" filters on [Name] with "=", and all
        ' conditions are joined with AND.
        aastrWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
      Next

      ' Complete the WHERE clause and add it to the SQL statement.
      If (aastrWhere.Count > 0) Then strSql &= " WHERE " & Join(aastrWhere.ToArray(), " AND ")

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Add the Parameters.
          cmd.Parameters.AddRange(aspParams)

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            dt = New clsDtPosPriceBreak
            ' An empty result leaves an empty table, not Nothing.
            da.Fill(dt)

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return dt

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a table, strongly-typed to the contained
  '''   fields.
  ''' </summary>
  ''' <param name="aspParams">SQL parameter containing the values with 
  '''   which to search for rows.</param>
  ''' <returns>clsDbPosPriceBreak.clsDtPosPriceBreak</returns>
  ''' <remarks>
  '''   The field names of each parameter must be equal to the fields
  '''   in this table including the proceeding "@" sign that identifies
  '''   the parameter.
  ''' </remarks>
  ''' <example> 
  ''' <code>
  '''   Dim aspParams(1) As SqlParameter
  '''   aspParams(0) = New SqlParameter("@FieldName1", FieldValue1)
  '''   aspParams(1) = New SqlParameter("@FieldName2", FieldValue2)
  '''   Dim dt As clsDbPosPriceBreak.clsDtPosPriceBreak
  '''   dt = clsDbPosPriceBreak.GetDataTableSort("[Name]", aspParams)
  ''' </code>
  ''' </example>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbPosPriceBreak.clsDtPosPriceBreak

    Dim dt As clsDtPosPriceBreak
    Try

      ' Initialize the WHERE clause.
      Dim aastrWhere As New List(Of String)

      ' Define the SQL to select the rows.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak]"

      ' Parse the parameters to build the WHERE clause.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        aastrWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
      Next

      ' Complete the WHERE and ORDER BY clauses and add them to the SQL statement.
      If (aastrWhere.Count > 0) Then strSql &= " WHERE " & Join(aastrWhere.ToArray(), " AND ")
      ' ORDER BY has to follow WHERE in the statement. It is validated after the parameter loop,
      ' so a missing "@" is reported before a bad sort clause.
      strSql &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Add the Parameters.
          cmd.Parameters.AddRange(aspParams)

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            dt = New clsDtPosPriceBreak
            da.Fill(dt)

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return dt

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a table, strongly-typed to the contained
  '''   fields.
  '''   Utilizes LIKE clauses.
  ''' </summary>
  ''' <param name="aspParams">SQL parameter containing the values with 
  '''   which to search for rows.</param>
  ''' <returns>clsDbPosPriceBreak.clsDtPosPriceBreak</returns>
  ''' <remarks>
  '''   The field names of each parameter must be equal to the fields
  '''   in this table including the proceeding "@" sign that identifies
  '''   the parameter.
  ''' </remarks>
  ''' <example> 
  ''' <code>
  '''   Dim aspParams(1) As SqlParameter
  '''   aspParams(0) = New SqlParameter("@FieldName1", FieldValue1)
  '''   aspParams(1) = New SqlParameter("@FieldName2", FieldValue2)
  '''   Dim dt As clsDbPosPriceBreak.clsDtPosPriceBreak
  '''   dt = clsDbPosPriceBreak.GetDataTableLike(aspParams)
  ''' </code>
  ''' </example>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbPosPriceBreak.clsDtPosPriceBreak

    Dim dt As clsDtPosPriceBreak
    Try

      ' Initialize the WHERE clause.
      Dim aastrWhere As New List(Of String)

      ' Define the SQL to select the rows.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak]"

      ' Parse the parameters to build the WHERE clause.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        ' Only String values use LIKE, with "%" and "_" acting as wildcards. Every other value
        ' type is compared with "=".
        If TypeOf sp.Value Is String Then
          aastrWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
        Else
          aastrWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
        End If
      Next

      ' Complete the WHERE clause and add it to the SQL statement.
      If (aastrWhere.Count > 0) Then strSql &= " WHERE " & Join(aastrWhere.ToArray(), " AND ")

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Add the Parameters.
          cmd.Parameters.AddRange(aspParams)

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            dt = New clsDtPosPriceBreak
            da.Fill(dt)

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return dt

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a table, strongly-typed to the contained
  '''   fields.
  '''   Utilizes LIKE clauses.
  ''' </summary>
  ''' <param name="aspParams">SQL parameter containing the values with 
  '''   which to search for rows.</param>
  ''' <returns>clsDbPosPriceBreak.clsDtPosPriceBreak</returns>
  ''' <remarks>
  '''   The field names of each parameter must be equal to the fields
  '''   in this table including the proceeding "@" sign that identifies
  '''   the parameter.
  ''' </remarks>
  ''' <example> 
  ''' <code>
  '''   Dim aspParams(1) As SqlParameter
  '''   aspParams(0) = New SqlParameter("@FieldName1", FieldValue1)
  '''   aspParams(1) = New SqlParameter("@FieldName2", FieldValue2)
  '''   Dim dt As clsDbPosPriceBreak.clsDtPosPriceBreak
  '''   dt = clsDbPosPriceBreak.GetDataTableLikeSort("[Name]", aspParams)
  ''' </code>
  ''' </example>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbPosPriceBreak.clsDtPosPriceBreak

    Dim dt As clsDtPosPriceBreak
    Try

      ' Initialize the WHERE clause.
      Dim aastrWhere As New List(Of String)

      ' Define the SQL to select the rows.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak]"

      ' Parse the parameters to build the WHERE clause.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If TypeOf sp.Value Is String Then
          ' Wildcard matching applies to string values only. The sort below is applied to whatever
          ' rows the patterns select.
          aastrWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
        Else
          aastrWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
        End If
      Next

      ' Complete the WHERE and ORDER BY clauses and add them to the SQL statement.
      If (aastrWhere.Count > 0) Then strSql &= " WHERE " & Join(aastrWhere.ToArray(), " AND ")
      ' Validated after the parameters are checked, so a missing "@" is reported before a bad sort
      ' clause.
      strSql &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Add the Parameters.
          cmd.Parameters.AddRange(aspParams)

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            dt = New clsDtPosPriceBreak
            da.Fill(dt)

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return dt

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a strongly-typed table.
  '''   Utilizes the primary key in the WHERE clause.
  ''' </summary>
  ''' <param name="guidPriceBreakID">Value of primary key of row to
  '''   retrieve.</param>
  ''' <returns>clsDbPosPriceBreak.clsDtPosPriceBreak</returns>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal guidPriceBreakID As Guid) As clsDbPosPriceBreak.clsDtPosPriceBreak

    Dim dt As clsDtPosPriceBreak
    Try

      ' Define the SQL to select the row.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak] " & _
                             "WHERE [PriceBreakID] = @PriceBreakID"

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Add the parameters.
          cmd.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            dt = New clsDtPosPriceBreak()
            ' Filling by key leaves an empty table, not Nothing, when the key is not found.
            da.Fill(dt)

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return dt

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a strongly-typed table.
  '''   Utilizes the primary key in the WHERE clause.
  ''' </summary>
  ''' <param name="guidPriceBreakID">Value of primary key of row to
  '''   retrieve.</param>
  ''' <returns>clsDbPosPriceBreak.clsDtPosPriceBreak</returns>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidPriceBreakID As Guid) As clsDbPosPriceBreak.clsDtPosPriceBreak

    Dim dt As clsDtPosPriceBreak
    ' The sort clause is validated even though the filter is on PriceBreakID, so a bad ORDER BY
    ' fails the call even when the key exists.
    Try

      ' Define the SQL to select the row.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak] " & _
                             "WHERE [PriceBreakID] = @PriceBreakID " & _
                             "ORDER BY " & ValidatedOrderBy(strOrderBy)

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Add the parameters.
          cmd.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the table.
            dt = New clsDtPosPriceBreak()
            da.Fill(dt)

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return dt

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a strongly-typed data set.
  ''' </summary>
  ''' <returns>clsDsPosPriceBreak</returns>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataSet() As clsDsPosPriceBreak

    ' ds is assigned only inside the Try. Every path that leaves the Try without assigning it
    ' throws.
    Dim ds As clsDsPosPriceBreak
    Try

      ' Define the SQL to select the rows.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak]"

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the dataset.
            ds = New clsDsPosPriceBreak
            ' Rows go into the data set table named "PosPriceBreak". If the data set has no table
            ' by that name, Fill creates a new one instead of filling the typed table.
            da.Fill(ds, "PosPriceBreak")

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return ds

  End Function

  ''' -------------------------------------------------------------------
  ''' <summary>
  '''   Returns the data as a strongly-typed data set.
  ''' </summary>
  ''' <returns>clsDsPosPriceBreak</returns>
  ''' -------------------------------------------------------------------
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosPriceBreak

    Dim ds As clsDsPosPriceBreak
    Try

      ' Define the SQL to select the rows.
      Dim strSql As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], " & _
                                    "[ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] " & _
                             "FROM [PosPriceBreak] " & _
                             "ORDER BY " & ValidatedOrderBy(strOrderBy)

      ' Create instances of the connection and command.
      Using cnn As New SqlConnection(Connection.PcsConnectionString)
        cnn.Open()
        Using cmd As New SqlCommand(strSql, cnn)
          cmd.CommandTimeout = 30

          ' Create an instance of the adapter.
          Using da As New SqlDataAdapter(cmd)

            ' Fill the dataset.
            ds = New clsDsPosPriceBreak
            ' The table name must match the typed data set's table for the sorted rows to land in
            ' it.
            da.Fill(ds, "PosPriceBreak")

          End Using
        End Using
        cnn.Close()
      End Using

    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
    End Try
    Return ds

  End Function
#End Region

End Class
