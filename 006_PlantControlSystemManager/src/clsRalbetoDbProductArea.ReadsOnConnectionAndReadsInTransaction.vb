Option Explicit On
Option Strict On

Partial Friend NotInheritable Class clsRalbetoDbProductArea

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataSet.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="aspParams">Parameters to search on, if any</param>
  ''' <returns>clsRalbetoDsProductArea</returns>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductArea
    ' Builds one condition per parameter and joins them with AND. The column name is the
    ' parameter name without its "@", so "@ProductAreaDescription" filters
    ' [ProductAreaDescription]. With no parameters there is no WHERE clause and every row is
    ' returned.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      Dim aslstWhere As New List(Of String)
      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        ' The "@" is required because the same name serves as the placeholder in the SQL and,
        ' once trimmed, as the column name.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Only String values get LIKE, so the caller supplies any % or _ wildcards. A string
        ' without them matches whole values only. Other types, such as Int32 or Boolean, compare
        ' with =.
        If TypeOf spParam.Value Is String Then
          aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' A DBNull value produces "= @name", which matches no rows while ANSI_NULLS is on.
          aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If aslstWhere.Count > 0 Then strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")

      ' The command has no transaction, so this overload cannot be used while scConnection has a
      ' pending local transaction.
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        ' This is in seconds. A longer query raises a timeout, which the general Catch wraps.
        cmdToExecute.CommandTimeout = 15
        ' A SqlParameter can belong to only one command's collection, and disposing the command
        ' does not release it. Passing the same parameter objects to a second call therefore
        ' throws.
        cmdToExecute.Parameters.AddRange(aspParams) ' add the parameters.

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetDataSetLike = New clsRalbetoDsProductArea
          ' Naming the table "ProductArea" puts the rows into the data set's table of that name.
          ' Fill opens a closed connection and closes it again, and leaves an open one open.
          daAdapter.Fill(GetDataSetLike, "ProductArea")
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      ' The ThreadAbortException clause above keeps that exception from being wrapped here.
      ' Every other error, including the "@" check, becomes an ApplicationException with the
      ' original as InnerException.
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataSet.</summary>
  ''' <param name="strOrderBy">Order By expression</param>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="aspParams">Parameters to search on, if any</param>
  ''' <returns>clsRalbetoDsProductArea</returns>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductArea
    ' Same filter rules as GetDataSetLike, plus a sort that BuildOrderBy validates.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      Dim aslstWhere As New List(Of String)
      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If aslstWhere.Count > 0 Then strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")

      ' ORDER BY has to follow the WHERE clause, so it is appended only after the conditions. An
      ' invalid sort throws before the database is queried.
      strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams) ' add the parameters.

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetDataSetLikeSort = New clsRalbetoDsProductArea
          daAdapter.Fill(GetDataSetLikeSort, "ProductArea")
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataSet.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="intProductAreaID">[ProductAreaID] value to search on</param>
  ''' <returns>clsRalbetoDsProductArea</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal intProductAreaID As Int32) As clsRalbetoDsProductArea
    ' Returns a data set with zero or more rows for the given ID. No match gives an empty table,
    ' not Nothing.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 15
        ' AddWithValue with an Int32 sends the value as an int parameter.
        cmdToExecute.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetDataSet = New clsRalbetoDsProductArea
          daAdapter.Fill(GetDataSet, "ProductArea")
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataSet.</summary>
  ''' <param name="strOrderBy">Order By expression</param>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="intProductAreaID">[ProductAreaID] value to search on</param>
  ''' <returns>clsRalbetoDsProductArea</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intProductAreaID As Int32) As clsRalbetoDsProductArea
    Try
      ' The sort text passes through BuildOrderBy before it is concatenated after the WHERE
      ' clause.
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID ORDER BY " & BuildOrderBy(strOrderBy)
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetDataSetSort = New clsRalbetoDsProductArea
          daAdapter.Fill(GetDataSetSort, "ProductArea")
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataSet.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="intProductAreaID">[ProductAreaID] value to search on</param>
  ''' <returns>clsRalbetoDsProductArea</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal intProductAreaID As Int32) As clsRalbetoDsProductArea
    ' Same query as GetDataSet(scConnection, intProductAreaID). The result is a data set, not a
    ' single row.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetRecord = New clsRalbetoDsProductArea
          daAdapter.Fill(GetRecord, "ProductArea")
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetRecord: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataSet.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="aspParams">Parameters to search on</param>
  ''' <returns>clsRalbetoDsProductArea</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductArea
    ' Unlike the Like variants, every parameter is compared with =, strings included, so % or _
    ' in a string value is matched literally.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      Dim aslstWhere As New List(Of String)
      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If aslstWhere.Count > 0 Then strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")

      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams) ' add the parameters.

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetRecord = New clsRalbetoDsProductArea
          daAdapter.Fill(GetRecord, "ProductArea")
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetRecord: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataSet.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="aspParams">Parameters to search on, if any</param>
  ''' <returns>clsRalbetoDsProductArea</returns>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductArea
    ' Same filter rules as GetDataSetLike: strings use LIKE, other values use =.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      Dim aslstWhere As New List(Of String)
      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If aslstWhere.Count > 0 Then strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")

      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams) ' add the parameters.

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetRecordLike = New clsRalbetoDsProductArea
          daAdapter.Fill(GetRecordLike, "ProductArea")
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetRecord: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns the first row.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="stTransaction">SQL Transaction object used to access the database, if any</param>
  ''' <returns>clsRalbetoDbProductArea.clsRalbetoDrProductArea</returns>
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbProductArea.clsRalbetoDrProductArea
    ' Stays Nothing when no row comes back, which is how callers see "not found".
    Dim drReturn As clsRalbetoDbProductArea.clsRalbetoDrProductArea = Nothing
    Try
      ' With no WHERE or ORDER BY, the whole table is fetched. The "first" row is whichever the
      ' server returns first, and that order is not defined.
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      ' When given, the transaction must belong to scConnection. Nothing is accepted only while
      ' the connection has no pending transaction.
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          Using dt As New clsRalbetoDbProductArea.clsRalbetoDtProductArea
            daAdapter.Fill(dt) 'Get the datatable

            If dt.Rows.Count > 0 Then 'Return the first row.
              ' The cast relies on the typed table creating rows of type clsRalbetoDrProductArea.
              ' Disposing dt does not clear its rows, so the returned row's values stay
              ' readable.
              drReturn = DirectCast(dt.Rows(0), clsRalbetoDbProductArea.clsRalbetoDrProductArea)
            End If
          End Using
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
    Return drReturn
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns the first row.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="stTransaction">SQL Transaction object used to access the database, if any</param>
  ''' <param name="aspParams">Parameters to search on</param>
  ''' <returns>clsRalbetoDbProductArea.clsRalbetoDrProductArea</returns>
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductArea.clsRalbetoDrProductArea
    ' Every condition uses =. Only the first matching row is returned, and without ORDER BY it
    ' is not defined which of several matches that is.
    Dim drReturn As clsRalbetoDbProductArea.clsRalbetoDrProductArea = Nothing
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      Dim aslstWhere As New List(Of String)
      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If aslstWhere.Count > 0 Then strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")

      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams) ' add the parameters.

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          Using dt As New clsRalbetoDbProductArea.clsRalbetoDtProductArea
            daAdapter.Fill(dt) 'Get the datatable

            If dt.Rows.Count > 0 Then 'Return the first row.
              drReturn = DirectCast(dt.Rows(0), clsRalbetoDbProductArea.clsRalbetoDrProductArea)
            End If
          End Using
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
    Return drReturn
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns the first row.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="stTransaction">SQL Transaction object used to access the database, if any</param>
  ''' <param name="aspParams">Parameters to search on, if any</param>
  ''' <returns>clsRalbetoDbProductArea.clsRalbetoDrProductArea</returns>
  Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductArea.clsRalbetoDrProductArea
    ' Strings use LIKE and other values use =. Only the first of possibly many matches is
    ' returned, in no defined order.
    Dim drReturn As clsRalbetoDbProductArea.clsRalbetoDrProductArea = Nothing
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      Dim aslstWhere As New List(Of String)
      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If aslstWhere.Count > 0 Then strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")

      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams) ' add the parameters.

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          Using dt As New clsRalbetoDbProductArea.clsRalbetoDtProductArea
            daAdapter.Fill(dt) 'Get the datatable

            If dt.Rows.Count > 0 Then 'Return the first row.
              drReturn = DirectCast(dt.Rows(0), clsRalbetoDbProductArea.clsRalbetoDrProductArea)
            End If
          End Using
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
    Return drReturn
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns the first row.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="stTransaction">SQL Transaction object used to access the database, if any</param>
  ''' <param name="intProductAreaID">[ProductAreaID] value to search on</param>
  ''' <returns>clsRalbetoDbProductArea.clsRalbetoDrProductArea</returns>
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductAreaID As Int32) As clsRalbetoDbProductArea.clsRalbetoDrProductArea
    ' Returns Nothing when the ID is not found.
    Dim drReturn As clsRalbetoDbProductArea.clsRalbetoDrProductArea = Nothing
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          Using dt As New clsRalbetoDbProductArea.clsRalbetoDtProductArea
            daAdapter.Fill(dt) 'Get the datatable

            If dt.Rows.Count > 0 Then 'Return the first (and only) row.
              drReturn = DirectCast(dt.Rows(0), clsRalbetoDbProductArea.clsRalbetoDrProductArea)
            End If
          End Using
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
    Return drReturn
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataTable.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="stTransaction">SQL Transaction object used to access the database, if any</param>
  ''' <returns>clsRalbetoDbProductArea.clsRalbetoDtProductArea</returns>
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbProductArea.clsRalbetoDtProductArea
    ' Returns every row of the table, unsorted. Fill without a table name loads the rows
    ' directly into the typed table.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetDataTable = New clsRalbetoDbProductArea.clsRalbetoDtProductArea
          daAdapter.Fill(GetDataTable)
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataTable.</summary>
  ''' <param name="strOrderBy">Order By expression</param>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="stTransaction">SQL Transaction object used to access the database, if any</param>
  ''' <returns>clsRalbetoDbProductArea.clsRalbetoDtProductArea</returns>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbProductArea.clsRalbetoDtProductArea
    ' Every row of the table, sorted by the validated expression. An invalid sort throws before
    ' the query runs.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] ORDER BY " & BuildOrderBy(strOrderBy)
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetDataTableSort = New clsRalbetoDbProductArea.clsRalbetoDtProductArea
          daAdapter.Fill(GetDataTableSort)
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataTable.</summary>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="stTransaction">SQL Transaction object used to access the database, if any</param>
  ''' <param name="aspParams">Parameters to search on</param>
  ''' <returns>clsRalbetoDbProductArea.clsRalbetoDtProductArea</returns>
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductArea.clsRalbetoDtProductArea
    ' Every condition uses =, strings included. With no parameters, all rows are returned.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      Dim aslstWhere As New List(Of String)
      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If aslstWhere.Count > 0 Then strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")

      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams) ' add the parameters.

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetDataTable = New clsRalbetoDbProductArea.clsRalbetoDtProductArea
          daAdapter.Fill(GetDataTable)
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  '''<summary>Use the given parameters to execute a SQL SELECT statement. Returns obtained rows and columns in a DataTable.</summary>
  ''' <param name="strOrderBy">Order By expression</param>
  ''' <param name="scConnection">SQL Connection object used to access the database</param>
  ''' <param name="stTransaction">SQL Transaction object used to access the database, if any</param>
  ''' <param name="aspParams">Parameters to search on</param>
  ''' <returns>clsRalbetoDbProductArea.clsRalbetoDtProductArea</returns>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductArea.clsRalbetoDtProductArea
    ' Conditions use =, strings included. The sort is validated by BuildOrderBy.
    Try
      Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
      Dim aslstWhere As New List(Of String)
      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If aslstWhere.Count > 0 Then strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")

      ' ORDER BY must come after the WHERE clause, so it is appended last.
      strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.AddRange(aspParams) ' add the parameters.

        Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetDataTableSort = New clsRalbetoDbProductArea.clsRalbetoDtProductArea
          daAdapter.Fill(GetDataTableSort)
        End Using
      End Using
    Catch Ex As Threading.ThreadAbortException
      'Do not log this type of exception (occurs when a Response.Redirect is called)
      Throw
    Catch Ex As Exception
      Throw New System.ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & Ex.Message, Ex)
    End Try
  End Function

  ''' <summary>
  ''' Turns a caller's sort text into an ORDER BY list built only from the four known column
  ''' names, so the caller's text never reaches the SQL as written. Each comma-separated term is a
  ''' column, optionally followed by ASC or DESC. Example: "productareasortorder desc,
  ''' [ProductArea].[ProductAreaID]" gives "[ProductAreaSortOrder] DESC, [ProductAreaID]". Any
  ''' other term throws.
  ''' </summary>
  Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
    Dim astrColumns() As String = {"ProductAreaID", "ProductAreaDescription", "ProductAreaActive", "ProductAreaSortOrder"}
    Dim aslstTerms As New List(Of String)
    ' An empty string or a trailing comma produces an empty term, which has no parts and throws,
    ' so callers must name at least one column. A Nothing argument fails on Split and is wrapped
    ' by the caller's Catch.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Spaces and tabs both separate column from direction, and repeated ones collapse because
      ' empty entries are dropped.
      Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
      ' A term holding anything beyond a column and one direction word is rejected.
      If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New System.ApplicationException("Invalid Order By expression: " & strOrderBy)
      Dim strColumn As String = astrParts(0)
      ' 14 is the length of "[ProductArea]." and 12 the length of "ProductArea.", so only the
      ' part after the table prefix is kept.
      If strColumn.StartsWith("[ProductArea].", StringComparison.OrdinalIgnoreCase) Then
        strColumn = strColumn.Substring(14)
      ElseIf strColumn.StartsWith("ProductArea.", StringComparison.OrdinalIgnoreCase) Then
        strColumn = strColumn.Substring(12)
      End If
      ' Trim strips every leading and trailing bracket, so "[ProductAreaID]" and "ProductAreaID"
      ' both match.
      Dim strName As String = strColumn.Trim(New Char() {"["c, "]"c})
      ' Matching ignores case, but the output always uses the spelling from astrColumns.
      Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase))
      If strMatch Is Nothing Then Throw New System.ApplicationException("Invalid Order By expression: " & strOrderBy)
      Dim strOut As String = "[" & strMatch & "]"
      If astrParts.Length = 2 Then
        ' The direction is upper-cased, so "desc" is emitted as "DESC". A term without a
        ' direction is left to the server default, ascending.
        Dim strDirection As String = astrParts(1).ToUpperInvariant()
        If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New System.ApplicationException("Invalid Order By expression: " & strOrderBy)
        strOut &= " " & strDirection
      End If
      aslstTerms.Add(strOut)
    Next
    ' Terms keep the caller's order, so the first one is the primary sort key.
    Return Join(aslstTerms.ToArray, ", ")
  End Function

End Class
