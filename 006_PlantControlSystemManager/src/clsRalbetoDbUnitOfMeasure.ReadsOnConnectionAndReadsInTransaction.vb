Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbUnitOfMeasure

#Region " Select functions "

  ''' <summary>
  ''' Returns the rows that match every given parameter, joined with AND. With no parameters there
  ''' is no WHERE clause and all rows are returned.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsUnitOfMeasure
    'Returns a dataset containing all data matching the where clause with automatically created parameter list in the table UnitOfMeasure

    Try

      'Create a list of fields to use in the where clause
      Dim lstWhere As New List(Of String)

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Add fields to Where-list
      For Each spParam As SqlParameter In aspParams
        ' The name serves both as placeholder and as column source. Without '@', the condition
        ' would read as a column compared with itself, e.g. "[UnitOfMeasureActive] =
        ' UnitOfMeasureActive", instead of failing here.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          ' The column name is the parameter name with '@' trimmed from both ends, so
          ' "@UnitOfMeasureDescription" becomes "[UnitOfMeasureDescription]". Parameter names must
          ' therefore equal column names of UnitOfMeasure. String values use LIKE, so the caller
          ' supplies any wildcards, e.g. "%kg%". Without % or _ the match behaves as an equality
          ' test.
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Non-string values use "=", and so does DBNull.Value. A comparison with NULL is never
          ' true under the default ANSI_NULLS setting, so a DBNull parameter returns no rows.
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      'Add where-list
      If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddRange(aspParams)

        ' The parameters added above now belong to this command. A SqlParameter can sit in only
        ' one command's collection, so pass new instances on every call. Fill opens the connection
        ' if it is closed and closes it again afterwards; an open connection is left open. Filling
        ' by the name "UnitOfMeasure" puts the rows into the typed table of that name rather than
        ' a new table.
        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          GetDataSetLike = New clsRalbetoDsUnitOfMeasure

          'Fill table
          daAdapter.Fill(GetDataSetLike, "UnitOfMeasure")

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Rethrown unchanged so an abort keeps its own type and is not wrapped into
      ' ApplicationException below.
      Throw
    Catch ex As Exception
      ' Every other failure is wrapped, with the original error kept as InnerException.
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Same filtering as GetDataSetLike, followed by the sort. strOrderBy is checked after the WHERE
  ''' clause is built and before the command is created.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsUnitOfMeasure
    'Returns a dataset containing all data matching the where clause with automatically created parameter list in the table UnitOfMeasure

    Try

      'Create a list of fields to use in the where clause
      Dim lstWhere As New List(Of String)

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Add fields to Where-list
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      'Add where-list
      If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      'Add sort
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      ' ORDER BY must come after the WHERE clause. The expression is inserted as text, not as a
      ' parameter, so only what the pattern above admits reaches the statement.
      ' "UnitOfMeasureDescription DESC, [UnitOfMeasureID]" passes. Quotes, semicolons, dashes and
      ' parentheses fail. An empty string also fails, because the pattern needs at least one
      ' character.
      strSql &= " ORDER BY " & strOrderBy

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          GetDataSetLikeSort = New clsRalbetoDsUnitOfMeasure

          'Fill table
          daAdapter.Fill(GetDataSetLikeSort, "UnitOfMeasure")

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' This also catches the failed sort check, and the ArgumentNullException Regex.IsMatch
      ' raises when strOrderBy is Nothing. Both are wrapped here, with the original kept as
      ' InnerException.
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns the rows whose UnitOfMeasureID equals the given id. When nothing matches, the
  ''' dataset's table is empty.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer) As clsRalbetoDsUnitOfMeasure
    'Returns a dataset containing the data matching the where clause.

    Try

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create dataset
          GetDataSet = New clsRalbetoDsUnitOfMeasure

          'Fill dataset
          daAdapter.Fill(GetDataSet, "UnitOfMeasure")

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' The sort check runs first, so an invalid expression fails before any command is built.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer) As clsRalbetoDsUnitOfMeasure
    'Returns a dataset containing the data matching the where clause.

    Try

      'Create the select statement
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID ORDER BY " & strOrderBy

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          GetDataSetSort = New clsRalbetoDsUnitOfMeasure

          'Fill dataset
          daAdapter.Fill(GetDataSetSort, "UnitOfMeasure")

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer) As clsRalbetoDsUnitOfMeasure
    'Returns a dataset containing the data matching the where clause. If no records exists, the function returns nothing.
    'Used for detecting if data exists.

    Try

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create dataset
          GetRecord = New clsRalbetoDsUnitOfMeasure

          'Fill dataset
          If daAdapter.Fill(GetRecord, "UnitOfMeasure") = 0 Then GetRecord = Nothing

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetRecord: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function


  ''' <summary>
  ''' Unlike GetRecordLike, every parameter is compared with "=", strings included. Wildcard
  ''' characters in a value are therefore matched literally.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsUnitOfMeasure
    'Returns a dataset containing all data matching the where clause with automatically created parameter list in the table UnitOfMeasure

    Try

      'Create a list of fields to use in the where clause
      Dim lstWhere As New List(Of String)

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Add fields to Where-list
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      'Add where-list
      If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          GetRecord = New clsRalbetoDsUnitOfMeasure

          'Fill table
          daAdapter.Fill(GetRecord, "UnitOfMeasure")

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetRecord: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Filters like GetDataSetLike: LIKE for string values, "=" for all others, all joined with AND.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsUnitOfMeasure
    'Returns a dataset containing all data matching the where clause with automatically created parameter list in the table UnitOfMeasure

    Try

      'Create a list of fields to use in the where clause
      Dim lstWhere As New List(Of String)

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Add fields to Where-list
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      'Add where-list
      If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          GetRecordLike = New clsRalbetoDsUnitOfMeasure

          'Fill table
          daAdapter.Fill(GetRecordLike, "UnitOfMeasure")

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetRecord: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns the first row of the whole table, or Nothing when the table is empty. All rows are
  ''' fetched to get one. With no ORDER BY, SQL Server defines no row order, so which row comes back
  ''' can change between calls.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrUnitOfMeasure
    'Returns the first UnitOfMeasure as datarow.

    GetDataRow = Nothing

    ' If the connection has a pending transaction, stTransaction must be that transaction, or
    ' SqlClient refuses to run the command. Nothing is accepted when no transaction is open.
    Try

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          Using tblUnitOfMeasure As New clsRalbetoDtUnitOfMeasure

            'Fill table
            daAdapter.Fill(tblUnitOfMeasure)

            'If a record was found, return the first row
            If tblUnitOfMeasure.Rows.Count > 0 Then GetDataRow = DirectCast(tblUnitOfMeasure.Rows(0), clsRalbetoDrUnitOfMeasure)
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns the first row matching all parameters with "=", or Nothing when none match. Without
  ''' ORDER BY the chosen row is not fixed when several match.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrUnitOfMeasure
    'Returns the first UnitOfMeasure as datarow.

    GetDataRow = Nothing

    Try

      'Create a list of fields to use in the where clause
      Dim lstWhere As New List(Of String)

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Add fields to Where-list
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Every value, strings included, is compared with "=".
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      'Add where-list
      If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          Using tblUnitOfMeasure As New clsRalbetoDtUnitOfMeasure

            'Fill table
            daAdapter.Fill(tblUnitOfMeasure)

            'If a record was found, return the first row
            If tblUnitOfMeasure.Rows.Count > 0 Then GetDataRow = DirectCast(tblUnitOfMeasure.Rows(0), clsRalbetoDrUnitOfMeasure)
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Same as GetDataRow with parameters, but string values are matched with LIKE. A pattern
  ''' matching several rows returns one of them, in no defined order.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrUnitOfMeasure
    'Returns the first UnitOfMeasure as datarow.

    GetDataRowLike = Nothing

    Try

      'Create a list of fields to use in the where clause
      Dim lstWhere As New List(Of String)

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Add fields to Where-list
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      'Add where-list
      If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          Using tblUnitOfMeasure As New clsRalbetoDtUnitOfMeasure

            'Fill table
            daAdapter.Fill(tblUnitOfMeasure)

            'If a record was found, return the first row
            If tblUnitOfMeasure.Rows.Count > 0 Then GetDataRowLike = DirectCast(tblUnitOfMeasure.Rows(0), clsRalbetoDrUnitOfMeasure)
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns the row with the given UnitOfMeasureID, or Nothing when it does not exist.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intUnitOfMeasureID As Integer) As clsRalbetoDrUnitOfMeasure
    'Returns the first UnitOfMeasure as datarow.

    GetDataRow = Nothing

    Try

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          Using tblUnitOfMeasure As New clsRalbetoDtUnitOfMeasure

            'Fill table
            daAdapter.Fill(tblUnitOfMeasure)

            'If a record was found, return the first row
            If tblUnitOfMeasure.Rows.Count > 0 Then GetDataRow = DirectCast(tblUnitOfMeasure.Rows(0), clsRalbetoDrUnitOfMeasure)
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns every row. The typed table is filled directly, so no table name is needed.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtUnitOfMeasure
    'Returns a data table containing all UnitOfMeasures.

    Try

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          GetDataTable = New clsRalbetoDtUnitOfMeasure

          'Fill table
          daAdapter.Fill(GetDataTable)

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns every row sorted by strOrderBy, which must pass the same pattern check as the other
  ''' sort methods.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtUnitOfMeasure
    'Returns a data table containing all UnitOfMeasures.

    Try

      'Create the select statement
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] ORDER BY " & strOrderBy

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          GetDataTableSort = New clsRalbetoDtUnitOfMeasure

          'Fill table
          daAdapter.Fill(GetDataTableSort)

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns the rows matching all parameters with "=". With no parameters, every row is returned.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtUnitOfMeasure
    'Returns a data table containing all UnitOfMeasures.

    Try

      'Create a list of fields to use in the where clause
      Dim lstWhere As New List(Of String)

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Add fields to Where-list
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      'Add where-list
      If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          GetDataTable = New clsRalbetoDtUnitOfMeasure

          'Fill table
          daAdapter.Fill(GetDataTable)

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Same as GetDataTable with parameters, plus the checked sort expression appended after the
  ''' WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtUnitOfMeasure
    'Returns a data table containing all UnitOfMeasures.

    Try

      'Create a list of fields to use in the where clause
      Dim lstWhere As New List(Of String)

      'Create the select statement
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      'Add fields to Where-list
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Every value is compared with "=". LIKE matching is available only in the methods named
        ' Like.
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      'Add where-list
      If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      'Add sort
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      strSql &= " ORDER BY " & strOrderBy

      'Create command and adapter
      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)

        'Set command-timeout to 15 seconds
        cmdSelect.CommandTimeout = 15

        'Add parameters
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)

          'Create table
          GetDataTableSort = New clsRalbetoDtUnitOfMeasure

          'Fill table
          daAdapter.Fill(GetDataTableSort)

        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

#End Region


End Class
