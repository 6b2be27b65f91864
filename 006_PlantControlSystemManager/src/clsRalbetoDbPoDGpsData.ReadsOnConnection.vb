' Reads rows of the PoDGpsData table over a SqlConnection the caller supplies, and returns them as
' a single typed row, a typed data table or a typed data set. Every query selects the same five
' columns. The overloads differ in what they add to that query: a WHERE built from SqlParameter
' names (compared with "=", or with LIKE for string values in the Like variants), a filter on
' GpsDataID, or an ORDER BY. That ORDER BY is checked by ValidateOrderByClause before the
' OrderByTerm text is appended. Each query runs through a SqlDataAdapter with a 15-second timeout,
' and any failure other than a thread abort comes back as an ApplicationException wrapping the
' original. The methods read no shared fields, so they can be called in any order; the only shared
' objects are the connection and parameters the caller passes in.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPoDGpsData
#Region "Retrieving Methods"
#Region "Row Retrieving Methods"
#Region "Retrieving Methods for the entire Select Query"
 ''' <summary>
 ''' Returns the first row of the whole table, or Nothing when the table is empty. Without ORDER BY
 ''' the server decides which row comes first, so callers cannot rely on getting a particular one.
 ''' </summary>
 Friend Shared Function GetDataRow( _
         ByVal scConnection As SqlClient.SqlConnection _
       ) As clsRalbetoDrPoDGpsData
  Dim drDataRow As clsRalbetoDrPoDGpsData = Nothing

  Try
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    ' CommandTimeout is in seconds; a query running past 15 seconds fails with a SqlException,
    ' which the general Catch below wraps.
    sqlQuery.CommandTimeout = 15
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     Using dtDataTable As New clsRalbetoDtPoDGpsData
      ' Fill opens the connection if it is closed and closes it again afterwards, but leaves an
      ' already open connection open, so the caller keeps control of its state. Every row is
      ' fetched even though only the first is kept.
      daAdapter.Fill(dtDataTable)
      If (dtDataTable.Rows.Count > 0) Then
       ' The cast succeeds only if the typed table builds its rows as clsRalbetoDrPoDGpsData; a
       ' failed cast raises an InvalidCastException, which is wrapped below like any other error.
       drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrPoDGpsData)
      End If
     End Using
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   ' A thread abort is rethrown as it stands rather than wrapped, so it is not reported as a data
   ' error.
   Throw
  Catch Exc As Exception
   ' Any other failure is wrapped with the method and table name, and the original stays as
   ' InnerException. This includes the checks thrown inside this Try.
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataRow: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return drDataRow
 End Function

 ''' <summary>
 ''' Returns the first row that matches every passed parameter, each compared for equality against
 ''' the column of the same name. With no parameters the WHERE is left out, and it behaves like the
 ''' overload above.
 ''' </summary>
 Friend Shared Function GetDataRow( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
       ) As clsRalbetoDrPoDGpsData
  Dim drDataRow As clsRalbetoDrPoDGpsData = Nothing

  Try
   Dim slstQueryParams As New List(Of String)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   For Each spParam As SqlClient.SqlParameter In aspParams
    ' The column name is taken from the parameter name, so each name must start with '@'. The
    ' check runs before any SQL is sent.
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
    End If
    ' Trim removes '@' at both ends, so '@DeviceID' gives '[DeviceID] = @DeviceID'. The name goes
    ' into the SQL text as is, so it must match a real column of PoDGpsData or the server rejects
    ' the query.
    slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
   Next
   ' Example: parameters @DeviceID and @Latitude yield '... FROM [PoDGpsData] WHERE [DeviceID] =
   ' @DeviceID AND [Latitude] = @Latitude'. Only the values travel as parameters; the names are
   ' part of the text.
   If slstQueryParams.Count > 0 Then strSql = strSql + " WHERE " + Join(slstQueryParams.ToArray, " AND ")
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    ' A SqlParameter can belong to only one parameter collection at a time. Pass new parameter
    ' objects on each call rather than ones already added to another command.
    sqlQuery.Parameters.AddRange(aspParams)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     Using dtDataTable As New clsRalbetoDtPoDGpsData
      daAdapter.Fill(dtDataTable)
      If (dtDataTable.Rows.Count > 0) Then
       drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrPoDGpsData)
      End If
     End Using
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataRow: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return drDataRow
 End Function

 ''' <summary>
 ''' Works like the parameter overload of GetDataRow, but string-valued parameters are compared with
 ''' LIKE, so '%' and '_' in their values act as wildcards. No wildcards are added, so the caller's
 ''' value must carry them.
 ''' </summary>
 Friend Shared Function GetDataRowLike( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
       ) As clsRalbetoDrPoDGpsData
  Dim drDataRow As clsRalbetoDrPoDGpsData = Nothing

  Try
   Dim slstQueryParams As New List(Of String)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   For Each spParam As SqlClient.SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
    End If
    ' The choice rests on the runtime type of Value: a String gives LIKE, and anything else,
    ' including Nothing or DBNull, gives '='. Example: @DeviceID set to 'AB%' gives '[DeviceID]
    ' LIKE @DeviceID', which matches IDs beginning with AB.
    If TypeOf (spParam.Value) Is String Then
     slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
    Else

     ' Non-string values keep exact matching. A DBNull value compared with '=' matches no row
     ' under the default ANSI_NULLS setting.
     slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
    End If
   Next
   If slstQueryParams.Count > 0 Then strSql = strSql + " WHERE " + Join(slstQueryParams.ToArray, " AND ")
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    sqlQuery.Parameters.AddRange(aspParams)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     Using dtDataTable As New clsRalbetoDtPoDGpsData
      daAdapter.Fill(dtDataTable)
      ' A LIKE filter can match many rows; only the first is returned, and without ORDER BY the
      ' server decides which one that is.
      If (dtDataTable.Rows.Count > 0) Then
       drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrPoDGpsData)
      End If
     End Using
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataRow: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return drDataRow
 End Function
#End Region
#Region "Retrieving Methods for the by PK Select Query"
 Friend Shared Function GetDataRow( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal intGpsDataID As Integer _
       ) As clsRalbetoDrPoDGpsData
  Dim drDataRow As clsRalbetoDrPoDGpsData = Nothing

  Try
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    ' AddWithValue infers the SQL type from the Integer argument, so the parameter is sent as int.
    sqlQuery.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     Using dtDataTable As New clsRalbetoDtPoDGpsData
      daAdapter.Fill(dtDataTable)
      If (dtDataTable.Rows.Count > 0) Then
       drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrPoDGpsData)
      End If
     End Using
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataRow: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return drDataRow
 End Function
#End Region
#End Region

#Region "Table Retireving Methods"
#Region "Table Retriving methods for the Entire select"
 ''' <summary>
 ''' Returns every row of the table in a new typed table. Unlike the row methods, an empty result is
 ''' an empty table, not Nothing.
 ''' </summary>
 Friend Shared Function GetDataTable( _
         ByVal scConnection As SqlClient.SqlConnection _
       ) As clsRalbetoDtPoDGpsData
  ' This is left unassigned here: each path either assigns it before Fill or throws, so the Return
  ' never sees it unset.
  Dim dtDataTable As clsRalbetoDtPoDGpsData
  Try
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     ' The table is created outside any Using block because it is returned, and the caller owns it
     ' from then on.
     dtDataTable = New clsRalbetoDtPoDGpsData
     daAdapter.Fill(dtDataTable)
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dtDataTable
 End Function 'GetDataTable
 ''' <summary>
 ''' Returns the whole table sorted by strOrderBy. An ORDER BY clause cannot be sent as a parameter,
 ''' so ValidateOrderByClause checks it before the OrderByTerm text is appended to the SQL.
 ''' </summary>
 Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection _
       ) As clsRalbetoDtPoDGpsData
  Dim dtDataTable As clsRalbetoDtPoDGpsData
  Try
   ' Validation comes first, so a rejected clause throws before any SQL text is built or sent. Its
   ' ArgumentException is then wrapped by the general Catch.
   ValidateOrderByClause(strOrderBy)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] ORDER BY " + OrderByTerm(strOrderBy)
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dtDataTable = New clsRalbetoDtPoDGpsData
     daAdapter.Fill(dtDataTable)
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dtDataTable
 End Function 'GetDataTableSort

 ''' <summary>
 ''' Returns a table of all rows that match every parameter by equality; with no parameters it
 ''' returns the whole table.
 ''' </summary>
 Friend Shared Function GetDataTable( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
       ) As clsRalbetoDtPoDGpsData
  Dim dtDataTable As clsRalbetoDtPoDGpsData
  Try
   Dim slstQueryParams As New List(Of String)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   For Each spParam As SqlClient.SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
    End If
    slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
   Next
   If slstQueryParams.Count > 0 Then strSql = strSql + " WHERE " + Join(slstQueryParams.ToArray, " AND ")
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    sqlQuery.Parameters.AddRange(aspParams)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dtDataTable = New clsRalbetoDtPoDGpsData
     daAdapter.Fill(dtDataTable)
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dtDataTable
 End Function 'GetDataTable
 ''' <summary>
 ''' Combines the equality filter with a sort. The text is assembled as SELECT, then the optional
 ''' WHERE, then ORDER BY, which is the order SQL requires.
 ''' </summary>
 Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
       ) As clsRalbetoDtPoDGpsData
  Dim dtDataTable As clsRalbetoDtPoDGpsData
  Try
   Dim slstQueryParams As New List(Of String)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   For Each spParam As SqlClient.SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
    End If
    slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
   Next
   If slstQueryParams.Count > 0 Then strSql = strSql + " WHERE " + Join(slstQueryParams.ToArray, " AND ")
   ' Here the clause is checked after the WHERE is built but before any command is created, so a
   ' bad clause sends nothing to the server.
   ValidateOrderByClause(strOrderBy)
   ' Example: one parameter @DeviceID and a valid clause give '... WHERE [DeviceID] = @DeviceID
   ' ORDER BY ' followed by the OrderByTerm text.
   strSql = strSql + " ORDER BY " + OrderByTerm(strOrderBy)
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    sqlQuery.Parameters.AddRange(aspParams)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dtDataTable = New clsRalbetoDtPoDGpsData
     daAdapter.Fill(dtDataTable)
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dtDataTable
 End Function 'GetDataTableSort

 ''' <summary>
 ''' Table version of GetDataRowLike: it returns all rows where string parameters match by LIKE and
 ''' all other parameters match by '='.
 ''' </summary>
 Friend Shared Function GetDataTableLike( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
       ) As clsRalbetoDtPoDGpsData
  Dim dtDataTable As clsRalbetoDtPoDGpsData
  Try
   Dim slstQueryParams As New List(Of String)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   For Each spParam As SqlClient.SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
    End If
    ' Each parameter gets its own choice, so mixing @DeviceID = 'X%' with an Integer parameter
    ' yields one LIKE term and one '=' term joined by AND.
    If TypeOf (spParam.Value) Is String Then
     slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
    Else

     slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
    End If
   Next
   If slstQueryParams.Count > 0 Then strSql = strSql + " WHERE " + Join(slstQueryParams.ToArray, " AND ")
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    sqlQuery.Parameters.AddRange(aspParams)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dtDataTable = New clsRalbetoDtPoDGpsData
     daAdapter.Fill(dtDataTable)
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dtDataTable
 End Function 'GetDataTableLike
 ''' <summary>
 ''' Applies the LIKE filter plus a sort. The WHERE is built in full before ValidateOrderByClause
 ''' runs, and a failed check throws before the query is sent.
 ''' </summary>
 Friend Shared Function GetDataTableLikeSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
       ) As clsRalbetoDtPoDGpsData
  Dim dtDataTable As clsRalbetoDtPoDGpsData
  Try
   Dim slstQueryParams As New List(Of String)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   For Each spParam As SqlClient.SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
    End If
    If TypeOf (spParam.Value) Is String Then
     slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
    Else

     slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
    End If
   Next
   If slstQueryParams.Count > 0 Then strSql = strSql + " WHERE " + Join(slstQueryParams.ToArray, " AND ")
   ValidateOrderByClause(strOrderBy)
   strSql = strSql + " ORDER BY " + OrderByTerm(strOrderBy)
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    sqlQuery.Parameters.AddRange(aspParams)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dtDataTable = New clsRalbetoDtPoDGpsData
     daAdapter.Fill(dtDataTable)
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dtDataTable
 End Function 'GetDataTableLikeSort
#End Region
#Region "Table Retrieving methods by PK"
 ''' <summary>
 ''' Returns a table of the rows whose GpsDataID equals the argument, or an empty table when none
 ''' does. Unlike the row lookup, it never returns Nothing.
 ''' </summary>
 Friend Shared Function GetDataTable( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal intGpsDataID As Integer _
       ) As clsRalbetoDtPoDGpsData
  Dim dtDataTable As clsRalbetoDtPoDGpsData
  Try
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    sqlQuery.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dtDataTable = New clsRalbetoDtPoDGpsData
     daAdapter.Fill(dtDataTable)
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dtDataTable
 End Function 'GetDataTable
 ''' <summary>
 ''' Uses the same GpsDataID filter with an ORDER BY added. The sort changes the result only if more
 ''' than one row shares the ID.
 ''' </summary>
 Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal intGpsDataID As Integer _
       ) As clsRalbetoDtPoDGpsData
  Dim dtDataTable As clsRalbetoDtPoDGpsData
  Try
   ' The clause is checked before the string is built, so an invalid clause throws before the
   ' command exists.
   ValidateOrderByClause(strOrderBy)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID" + " ORDER BY " + OrderByTerm(strOrderBy)
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    sqlQuery.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dtDataTable = New clsRalbetoDtPoDGpsData
     daAdapter.Fill(dtDataTable)
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dtDataTable
 End Function 'GetDataTableSort
#End Region
#End Region

#Region "DataSet Retrieving Methods"
#Region "DataSet Retrieving methods for the Entire select"
 ''' <summary>
 ''' Fills a new typed data set with the whole table and returns it; the caller owns it from then
 ''' on.
 ''' </summary>
 Friend Shared Function GetDataSet( _
         ByVal scConnection As SqlClient.SqlConnection _
       ) As clsRalbetoDsPoDGpsData
  Dim dsDataSet As clsRalbetoDsPoDGpsData
  Try
    Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dsDataSet = New clsRalbetoDsPoDGpsData
     ' Rows go into the data set's table named PoDGpsData. Fill creates that table if the data set
     ' does not already contain one by that name, and matches columns by name.
     daAdapter.Fill(dsDataSet, "PoDGpsData")
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dsDataSet
 End Function 'GetDataSet
 ''' <summary>
 ''' Returns the whole table sorted in a data set. As in GetDataTableSort, the ORDER BY clause is
 ''' validated before the SQL is built.
 ''' </summary>
 Friend Shared Function GetDataSetSort( _
           ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection _
         ) As clsRalbetoDsPoDGpsData
   Dim dsDataSet As clsRalbetoDsPoDGpsData
   Try
       ValidateOrderByClause(strOrderBy)
       Dim strSql As String = _
          "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] ORDER BY " + OrderByTerm(strOrderBy)
       Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
           sqlQuery.CommandTimeout = 15
           Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
               dsDataSet = New clsRalbetoDsPoDGpsData
               daAdapter.Fill(dsDataSet, "PoDGpsData")
           End Using
       End Using

   Catch Exc As System.Threading.ThreadAbortException
       Throw
   Catch Exc As Exception
       Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
   End Try

   Return dsDataSet
 End Function 'GetDataSetSort
 ''' <summary>
 ''' Returns a data set holding the rows that match every parameter by equality; with no parameters
 ''' it holds the whole table.
 ''' </summary>
 Friend Shared Function GetDataSet( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
       ) As clsRalbetoDsPoDGpsData
  Dim dsDataSet As clsRalbetoDsPoDGpsData
  Try
   Dim slstQueryParams As New List(Of String)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   For Each spParam As SqlClient.SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
    End If
    slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
   Next
   If slstQueryParams.Count > 0 Then strSql = strSql + " WHERE " + Join(slstQueryParams.ToArray, " AND ")
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    sqlQuery.Parameters.AddRange(aspParams)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dsDataSet = New clsRalbetoDsPoDGpsData
     daAdapter.Fill(dsDataSet, "PoDGpsData")
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dsDataSet
 End Function 'GetDataSet
 ''' <summary>
 ''' Returns a filtered and sorted data set. The query text is built exactly as in the parameter
 ''' overload of GetDataTableSort; only the container filled differs.
 ''' </summary>
 Friend Shared Function GetDataSetSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
       ) As clsRalbetoDsPoDGpsData
  Dim dsDataSet As clsRalbetoDsPoDGpsData 
  Try
   Dim slstQueryParams As New List(Of String)
   Dim strSql As String = _
       "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
   For Each spParam As SqlClient.SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
    End If
    slstQueryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
   Next
   If slstQueryParams.Count > 0 Then strSql = strSql + " WHERE " + Join(slstQueryParams.ToArray, " AND ")
   ValidateOrderByClause(strOrderBy)
   strSql = strSql + " ORDER BY " + OrderByTerm(strOrderBy)
   Using sqlQuery As New SqlClient.SqlCommand(strSql, scConnection)
    sqlQuery.CommandTimeout = 15
    sqlQuery.Parameters.AddRange(aspParams)
    Using daAdapter As New SqlClient.SqlDataAdapter(sqlQuery)
     dsDataSet = New clsRalbetoDsPoDGpsData
     daAdapter.Fill(dsDataSet, "PoDGpsData")
    End Using
   End Using

  Catch Exc As System.Threading.ThreadAbortException
   Throw
  Catch Exc As Exception
   Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " + Exc.Message, Exc)
  End Try

  Return dsDataSet
 End Function 'GetDataSetSort
#End Region
#End Region
#End Region

 ' Only column names, brackets, dots, commas and spaces (for ASC/DESC) may form an ORDER BY clause.
 Private Shared Sub ValidateOrderByClause(ByVal strOrderBy As String)
  ' The pattern admits column names, each with an optional ASC or DESC, and also the empty
  ' string. A semicolon, quote, hyphen or parenthesis fails it. A Nothing value skips the check.
  If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
   ' This ArgumentException reaches the calling method's general Catch and comes back wrapped in
   ' an ApplicationException whose message contains this one.
   Throw New ArgumentException("Invalid ORDER BY clause: " + strOrderBy)
  End If
 End Sub

End Class
