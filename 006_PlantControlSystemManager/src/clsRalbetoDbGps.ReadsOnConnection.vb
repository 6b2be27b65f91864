Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbGps

  ''' <summary>
  ''' Filters Gps by exact equality on each parameter and sorts by strOrderBy. The parameters are
  ''' optional; passing none returns the whole table in that order.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
    Dim dsTable As clsRalbetoDsGps  ' The dataset to be filled and then returned'

    Try
      Dim strSql As String     ' The SQL statement to be used'
      Dim aspParameters As SqlParameter()     ' The parameter array
      Dim aspParameter As SqlParameter             ' Each parameter in the array
      Dim aList As New List(Of String)     ' The list of parameters being passed, used to build the WHERE clause'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
                " FROM [Gps]"
      aspParameters = aspParams

      For Each aspParameter In aspParameters
        ' A name without the leading '@' would not match its placeholder in the SQL text, so it
        ' is rejected before any SQL is built. A parameter with no name, or a Nothing entry in
        ' the array, fails here with a NullReferenceException that the outer Catch wraps.
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        ' The parameter name doubles as the column name. Trim strips every '@' at either end, so
        ' "@DeviceName" gives "[DeviceName] = @DeviceName". Each name must therefore match a
        ' column of Gps exactly, and each column can take only one parameter.
        aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
      Next

      If aList.Count > 0 Then
        ' Every filter must hold because the clauses are joined with AND. For example,
        ' @DeviceName and @EmployeeID give " WHERE [DeviceName] = @DeviceName AND [EmployeeID] =
        ' @EmployeeID". With no parameters there is no WHERE clause and every row of Gps is
        ' read.
        strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      End If

      ' An empty value leaves the rows unsorted. A malformed value fails at Fill and comes back
      ' as the ApplicationException below. It is appended after the WHERE clause because SQL
      ' requires that order.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection)
        ' Fifteen seconds, half the SqlCommand default of 30. A slower query raises a
        ' SqlException that the Catch below wraps.
        scCommand.CommandTimeout = 15
        ' These are the same parameter objects whose names built the WHERE clause, so each
        ' placeholder in the text receives its value.
        scCommand.Parameters.AddRange(aspParams)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          ' The dataset is created only after the command and adapter exist. Fill loads the rows
          ' into its table named Gps and opens scConnection if it is closed, closing it again
          ' afterwards. A connection that was already open is left open.
          dsTable = New clsRalbetoDsGps
          'Fill the dataset
          sdaAdapter.Fill(dsTable, "Gps")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown as it is, so callers see the abort itself rather than
      ' an ApplicationException wrapping it.
      Throw
    Catch ex As Exception
      ' Any other failure, including a timeout or a SQL error, is wrapped with the table name,
      ' and the original stays available as InnerException.
      Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    ' No path reaches here with dsTable unset, because every failure above leaves by a Throw.
    Return dsTable
  End Function

  ''' <summary>
  ''' Like GetRecord with parameters, but String values are compared with LIKE instead of
  ''' equality. No sort is applied, so row order is up to the server.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
    Dim dsTable As clsRalbetoDsGps  ' The dataset to be filled and then returned'

    Try
      Dim strSql As String     ' The SQL statement to be used'
      Dim aspParameters As SqlParameter()     ' The parameter array
      Dim aspParameter As SqlParameter             ' Each parameter in the array
      Dim aList As New List(Of String)     ' The list of parameters being passed, used to build the WHERE clause'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
                " FROM [Gps]"
      aspParameters = aspParams

      For Each aspParameter In aspParameters
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        ' Only String values are pattern matched, so the caller supplies the wildcards. For
        ' example, "TRUCK%" on @DeviceName matches every device name starting with TRUCK, and a
        ' '%' or '_' inside the value also acts as a wildcard. Numbers, dates and DBNull.Value
        ' are not String and get an equality test.
        If TypeOf aspParameter.Value Is String Then
          aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
        Else
          aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
        End If
      Next

      If aList.Count > 0 Then
        strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      End If


      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dsTable = New clsRalbetoDsGps
          'Fill the dataset
          sdaAdapter.Fill(dsTable, "Gps")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dsTable
  End Function

  ''' <summary>
  ''' Combines the LIKE filtering of GetDataSetLike with the ORDER BY of GetDataSetSort.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
    Dim dsTable As clsRalbetoDsGps  ' The dataset to be filled and then returned'

    Try
      Dim strSql As String     ' The SQL statement to be used'
      Dim aspParameters As SqlParameter()     ' The parameter array
      Dim aspParameter As SqlParameter             ' Each parameter in the array
      Dim aList As New List(Of String)     ' The list of parameters being passed, used to build the WHERE clause'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
                " FROM [Gps]"
      aspParameters = aspParams

      For Each aspParameter In aspParameters
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        If TypeOf aspParameter.Value Is String Then
          aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
        Else
          aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
        End If
      Next

      If aList.Count > 0 Then
        strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      End If


      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dsTable = New clsRalbetoDsGps
          'Fill the dataset
          sdaAdapter.Fill(dsTable, "Gps")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dsTable
  End Function

  ''' <summary>
  ''' Reads the rows whose GpsID equals intGpsID. An id with no row still returns a dataset, not
  ''' Nothing.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intGpsID As Integer) As clsRalbetoDsGps
    Dim dsTable As clsRalbetoDsGps

    Try
      Dim strSql As String

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
         " FROM [Gps] WHERE [GpsID] = @GpsID"

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        ' AddWithValue infers SqlDbType.Int from the Integer argument.
        scCommand.Parameters.AddWithValue("@GpsID", intGpsID)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dsTable = New clsRalbetoDsGps
          'Fill the dataset
          sdaAdapter.Fill(dsTable, "Gps")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dsTable
  End Function

  ''' <summary>
  ''' The ORDER BY only matters when more than one row shares intGpsID.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intGpsID As Integer) As clsRalbetoDsGps
    Dim dsTable As clsRalbetoDsGps  ' The dataset to be filled and then returned

    Try
      Dim strSql As String     ' The SQL statement to be used

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
         " FROM [Gps] WHERE [GpsID] = @GpsID ORDER BY " & OrderByTerm(strOrderBy)

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@GpsID", intGpsID)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dsTable = New clsRalbetoDsGps
          'Fill the dataset
          sdaAdapter.Fill(dsTable, "Gps")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dsTable
  End Function

  ''' <summary>
  ''' Same query and result as GetDataSet for one id; only the prefix of the error message
  ''' differs.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intGpsID As Integer) As clsRalbetoDsGps
    Dim dsTable As clsRalbetoDsGps  ' The dataset to be filled and then returned

    Try
      Dim strSql As String     ' The SQL statement to be used

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
         " FROM [Gps] WHERE [GpsID] = @GpsID"

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@GpsID", intGpsID)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dsTable = New clsRalbetoDsGps
          'Fill the dataset
          sdaAdapter.Fill(dsTable, "Gps")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetRecord: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dsTable
  End Function

  ''' <summary>
  ''' Exact-match filtering as in GetDataSetSort, without a sort.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
    Dim dsTable As clsRalbetoDsGps  ' The dataset to be filled and then returned'

    Try
      Dim strSql As String     ' The SQL statement to be used'
      Dim aspParameters As SqlParameter()     ' The parameter array
      Dim aspParameter As SqlParameter             ' Each parameter in the array
      Dim aList As New List(Of String)     ' The list of parameters being passed, used to build the WHERE clause'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
                " FROM [Gps]"
      aspParameters = aspParams

      For Each aspParameter In aspParameters
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
      Next

      If aList.Count > 0 Then
        strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      End If


      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dsTable = New clsRalbetoDsGps
          'Fill the dataset
          sdaAdapter.Fill(dsTable, "Gps")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetRecord: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dsTable
  End Function

  ''' <summary>
  ''' Same query as GetDataSetLike; only the prefix of the error message differs.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
    Dim dsTable As clsRalbetoDsGps  ' The dataset to be filled and then returned'

    Try
      Dim strSql As String     ' The SQL statement to be used'
      Dim aspParameters As SqlParameter()     ' The parameter array
      Dim aspParameter As SqlParameter             ' Each parameter in the array
      Dim aList As New List(Of String)     ' The list of parameters being passed, used to build the WHERE clause'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
                " FROM [Gps]"
      aspParameters = aspParams

      For Each aspParameter In aspParameters
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        If TypeOf aspParameter.Value Is String Then
          aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
        Else
          aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
        End If
      Next

      If aList.Count > 0 Then
        strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      End If


      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dsTable = New clsRalbetoDsGps
          'Fill the dataset
          sdaAdapter.Fill(dsTable, "Gps")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetRecord: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dsTable
  End Function

  ''' <summary>
  ''' stTransaction may be Nothing when no transaction is open. When scConnection has a pending
  ''' local transaction, SqlCommand refuses to run unless the command carries that transaction, so
  ''' callers inside one must pass it here.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrGps
    Dim drRow As clsRalbetoDrGps = Nothing

    Try
      Dim strSql As String

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
         " FROM [Gps]"

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtTable As New clsRalbetoDtGps
            'Fill the data table
            sdaAdapter.Fill(dtTable)
            'Fill the row
            If dtTable.Rows.Count > 0 Then
              ' Only the first row is returned, and Nothing when the table is empty. With no
              ' WHERE and no ORDER BY, the server decides which row comes first, so this can be
              ' any row of Gps.
              drRow = dtTable.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return drRow
  End Function

  ''' <summary>
  ''' Exact-match filtering as in GetRecord, run inside stTransaction, returning a single row.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrGps
    Dim drRow As clsRalbetoDrGps = Nothing

    Try
      Dim strSql As String     ' The SQL statement to be used'
      Dim aspParameters As SqlParameter()     ' The parameter array
      Dim aspParameter As SqlParameter             ' Each parameter in the array
      Dim aList As New List(Of String)     ' The list of parameters being passed, used to build the WHERE clause'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
                " FROM [Gps]"
      aspParameters = aspParams

      For Each aspParameter In aspParameters
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
      Next

      If aList.Count > 0 Then
        strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      End If


      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtTable As New clsRalbetoDtGps
            'Fill the data table
            sdaAdapter.Fill(dtTable)
            'Fill the row
            If dtTable.Rows.Count > 0 Then
              ' When the filters match several rows, all but the first are dropped, and which
              ' one comes first is not fixed. Nothing means no row matched.
              drRow = dtTable.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return drRow
  End Function

  ''' <summary>
  ''' LIKE filtering as in GetRecordLike, run inside stTransaction, returning a single row.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrGps
    Dim drRow As clsRalbetoDrGps = Nothing

    Try
      Dim strSql As String     ' The SQL statement to be used'
      Dim aspParameters As SqlParameter()     ' The parameter array
      Dim aspParameter As SqlParameter             ' Each parameter in the array
      Dim aList As New List(Of String)     ' The list of parameters being passed, used to build the WHERE clause'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
                " FROM [Gps]"
      aspParameters = aspParams

      For Each aspParameter In aspParameters
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        If TypeOf aspParameter.Value Is String Then
          aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
        Else
          aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
        End If
      Next

      If aList.Count > 0 Then
        strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      End If


      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtTable As New clsRalbetoDtGps
            'Fill the data table
            sdaAdapter.Fill(dtTable)
            'Fill the row
            If dtTable.Rows.Count > 0 Then
              ' As with the exact-match version, only the first matching row is kept, and
              ' Nothing means no match.
              drRow = dtTable.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return drRow
  End Function

  ''' <summary>
  ''' Returns the row for intGpsID, or Nothing when no row has that id.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGpsID As Integer) As clsRalbetoDrGps
    Dim drRow As clsRalbetoDrGps = Nothing

    Try
      Dim strSql As String     ' The SQL statement to be used'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
         " FROM [Gps] WHERE [GpsID] = @GpsID"

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@GpsID", intGpsID)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtTable As New clsRalbetoDtGps
            'Fill the data table
            sdaAdapter.Fill(dtTable)
            'Fill the row
            If dtTable.Rows.Count > 0 Then
              drRow = dtTable.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return drRow
  End Function

  ''' <summary>
  ''' Reads every row of Gps into a new table, with no filter and no fixed order.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtGps
    Dim dtTable As clsRalbetoDtGps
    Try
      Dim strSql As String

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
         " FROM [Gps]"

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtTable = New clsRalbetoDtGps
          'Fill the data table
          sdaAdapter.Fill(dtTable)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dtTable
  End Function

  ''' <summary>
  ''' Reads every row of Gps, sorted by strOrderBy, which must be a valid ORDER BY list.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtGps
    Dim dtTable As clsRalbetoDtGps
    Try
      Dim strSql As String

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
         " FROM [Gps] ORDER BY " & OrderByTerm(strOrderBy)

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtTable = New clsRalbetoDtGps
          'Fill the data table
          sdaAdapter.Fill(dtTable)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dtTable
  End Function


  ''' <summary>
  ''' Exact-match filtering into a table instead of a dataset. With no parameters it reads every
  ''' row.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGps
    Dim dtTable As clsRalbetoDtGps
    Try
      Dim strSql As String     ' The SQL statement to be used'
      Dim aspParameters As SqlParameter()     ' The parameter array
      Dim aspParameter As SqlParameter             ' Each parameter in the array
      Dim aList As New List(Of String)     ' The list of parameters being passed, used to build the WHERE clause'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
                " FROM [Gps]"
      aspParameters = aspParams

      For Each aspParameter In aspParameters
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
      Next

      If aList.Count > 0 Then
        strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      End If


      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtTable = New clsRalbetoDtGps
          'Fill the data table
          sdaAdapter.Fill(dtTable)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dtTable
  End Function

  ''' <summary>
  ''' Exact-match filtering followed by the caller's ORDER BY. The WHERE clause, when present,
  ''' must come first, as in GetDataSetSort.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGps
    Dim dtTable As clsRalbetoDtGps
    Try
      Dim strSql As String     ' The SQL statement to be used'
      Dim aspParameters As SqlParameter()     ' The parameter array
      Dim aspParameter As SqlParameter             ' Each parameter in the array
      Dim aList As New List(Of String)     ' The list of parameters being passed, used to build the WHERE clause'

      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
                " FROM [Gps]"
      aspParameters = aspParams

      For Each aspParameter In aspParameters
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        aList.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
      Next

      If aList.Count > 0 Then
        strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      End If


      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Setup the command
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        'Setup the data adapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtTable = New clsRalbetoDtGps
          'Fill the data table
          sdaAdapter.Fill(dtTable)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
    Return dtTable
  End Function

#Region " GetForeignKeyByDataSet "

#End Region ' GetForeignKeyByDataSet

#Region " GetForeignKeyByDataRow "

#End Region ' GetForeignKeyByDataRow

#Region " GetForeignKeyByDataTable "

#End Region ' GetForeignKeyByDataTable

End Class
