' Reads rows from the Gps table into typed ADO.NET containers: a data set, a single typed row or a
' typed data table. Each method builds a SELECT of the same six columns. It may add a WHERE clause
' built from the names of the SqlParameter objects it is given, and an ORDER BY checked against
' SortListPattern. It then fills the result with a SqlDataAdapter. GetRecordLike opens and closes
' its own connection from modGlobals.Connection, while every other method runs on the connection
' the caller passes in and leaves its lifetime to the caller. Failures come back as
' ApplicationException with the original exception as InnerException, except thread aborts, which
' pass through unchanged.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbGps

  '' <summary>
  '' Returns all records in table "Gps" in a clsRalbetoDsGps data set.
  '' </summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsGps
    Dim ds As clsRalbetoDsGps
    Dim strSql As String
    Dim aspParam As SqlParameter
    Dim lstColumns As List(Of String)

    ' The Try covers the whole method, so the '@' name check below and any connection or SQL
    ' failure are wrapped into one ApplicationException for the caller.
    Try
      lstColumns = New List(Of String)()
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      ' Each parameter name, with '@' removed, becomes the column it filters on, so the caller
      ' picks the column by naming the parameter: @EmployeeID filters [EmployeeID]. A String value
      ' is compared with LIKE, so any % or _ wildcards must already be in the value. Any other
      ' value, Nothing included, is compared with =.
      For Each aspParam In aspParams
        ' Without the leading '@', the name written after = or LIKE would be read by SQL Server as
        ' a column and not as a parameter, so such names are rejected before any SQL is sent.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", aspParam.ParameterName))
        End If
        If TypeOf aspParam.Value Is String Then
          ' Trim removes '@' from both ends of the name; what remains is placed inside square
          ' brackets unchanged.
          lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] LIKE ", aspParam.ParameterName))
        Else
          lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
        End If
      Next
      ' Example: @DeviceName = "North%" (String) and @EmployeeID = 7 (Integer) give " WHERE
      ' [DeviceName] LIKE @DeviceName AND [EmployeeID] = @EmployeeID", so every condition must
      ' hold. With no parameters the list stays empty, no WHERE is added and every row is
      ' returned.
      If lstColumns.Count > 0 Then
        strSql &= String.Concat(" WHERE ", Join(lstColumns.ToArray(), " AND "))
      End If

      ' Only this method owns its connection. It is opened from the shared connection string, and
      ' the Using block closes and disposes it even when Fill throws.
      Using con As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        con.Open()
        Using com As New SqlCommand(strSql, con)
          ' Every query here uses a 15-second command timeout. A slower query ends in a
          ' SqlException, which the Catch below wraps.
          com.CommandTimeout = 15
          ' The caller's own SqlParameter objects are attached, so their names match the
          ' placeholders written into the WHERE text above one for one.
          com.Parameters.AddRange(aspParams)
          Using adp As New SqlDataAdapter(com)
            ds = New clsRalbetoDsGps
            ' Fill with the name "Gps" loads the rows into the data set's table of that name, and
            ' creates such a table if the data set has none.
            adp.Fill(ds, "Gps")
          End Using
        End Using
        con.Close()
      End Using

      Return ds
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException and its message is appended, so the SQL
      ' Server error text reaches the caller.
      Throw New ApplicationException("clsRalbetoDbGps.GetRecord: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns one record in table "Gps" in a clsRalbetoDrGps data row. Uses an existing database connection.
  '' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbGps.clsRalbetoDrGps
    Dim dr As clsRalbetoDbGps.clsRalbetoDrGps = Nothing
    Dim strSql As String

    Try
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      ' The caller's connection is neither opened nor closed here. If it is closed,
      ' SqlDataAdapter.Fill opens it for this query and closes it again; if it is already open, it
      ' stays open.
      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        Using adp As New SqlDataAdapter(com)
          Using dt As New clsRalbetoDbGps.clsRalbetoDtGps
            adp.Fill(dt)
            If dt.Rows.Count > 0 Then
              ' Only the first row is kept. With no ORDER BY, which of several rows comes first is
              ' not fixed. If the table is empty, Nothing is returned. The cast relies on
              ' clsRalbetoDtGps creating clsRalbetoDrGps rows.
              dr = CType(dt.Rows(0), clsRalbetoDbGps.clsRalbetoDrGps)
            End If
          End Using
        End Using
      End Using

      ' Callers must test for Nothing before reading columns, because an empty result gives no
      ' row.
      Return dr
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns one record in table "Gps" in a clsRalbetoDrGps data row. Uses an existing database connection.
  '' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDbGps.clsRalbetoDrGps
    Dim dr As clsRalbetoDbGps.clsRalbetoDrGps = Nothing
    Dim strSql As String
    Dim aspParam As SqlParameter
    Dim lstColumns As List(Of String)

    Try
      lstColumns = New List(Of String)()
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      ' Unlike the Like variants, every parameter becomes an equality test here, so a String value
      ' such as "North%" matches only that exact text.
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", aspParam.ParameterName))
        End If
        lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
      Next
      If lstColumns.Count > 0 Then
        strSql &= String.Concat(" WHERE ", Join(lstColumns.ToArray(), " AND "))
      End If

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        ' Parameters are matched to placeholders by name, so their order in the array does not
        ' affect the query.
        com.Parameters.AddRange(aspParams)
        Using adp As New SqlDataAdapter(com)
          Using dt As New clsRalbetoDbGps.clsRalbetoDtGps
            adp.Fill(dt)
            If dt.Rows.Count > 0 Then
              ' Only the first returned row is kept; when several rows pass the filters, the rest
              ' are dropped along with the table.
              dr = CType(dt.Rows(0), clsRalbetoDbGps.clsRalbetoDrGps)
            End If
          End Using
        End Using
      End Using

      Return dr
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns one record in table "Gps" in a clsRalbetoDrGps data row. Uses an existing database connection.
  '' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDbGps.clsRalbetoDrGps
    Dim dr As clsRalbetoDbGps.clsRalbetoDrGps = Nothing
    Dim strSql As String
    Dim aspParam As SqlParameter
    Dim lstColumns As List(Of String)

    Try
      lstColumns = New List(Of String)()
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", aspParam.ParameterName))
        End If
        ' As in GetRecordLike, a String value is compared with LIKE and anything else with =. A
        ' pattern such as "N%" can therefore match many rows, and only the first of them is
        ' returned below.
        If TypeOf aspParam.Value Is String Then
          lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] LIKE ", aspParam.ParameterName))
        Else
          lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
        End If
      Next
      If lstColumns.Count > 0 Then
        strSql &= String.Concat(" WHERE ", Join(lstColumns.ToArray(), " AND "))
      End If

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        com.Parameters.AddRange(aspParams)
        Using adp As New SqlDataAdapter(com)
          Using dt As New clsRalbetoDbGps.clsRalbetoDtGps
            adp.Fill(dt)
            If dt.Rows.Count > 0 Then
              ' The returned row still refers to the typed table filled here, so its Table
              ' property gives access to that table's schema.
              dr = CType(dt.Rows(0), clsRalbetoDbGps.clsRalbetoDrGps)
            End If
          End Using
        End Using
      End Using

      Return dr
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns one record in table "Gps" in a clsRalbetoDrGps data row. Uses an existing database connection.
  '' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intGpsID As Integer) As clsRalbetoDbGps.clsRalbetoDrGps
    Dim dr As clsRalbetoDbGps.clsRalbetoDrGps = Nothing
    Dim strSql As String

    Try
      ' The ID travels as a parameter and is not joined into the text, so the SQL string is the
      ' same on every call.
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID"

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        ' AddWithValue infers SqlDbType.Int from the Integer argument.
        com.Parameters.AddWithValue("@GpsID", intGpsID)
        Using adp As New SqlDataAdapter(com)
          Using dt As New clsRalbetoDbGps.clsRalbetoDtGps
            adp.Fill(dt)
            ' If no row has this GpsID, the table is empty and Nothing is returned.
            If dt.Rows.Count > 0 Then
              dr = CType(dt.Rows(0), clsRalbetoDbGps.clsRalbetoDrGps)
            End If
          End Using
        End Using
      End Using

      Return dr
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns all records in table "Gps" in a typed data table.
  '' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbGps.clsRalbetoDtGps
    Dim dt As clsRalbetoDbGps.clsRalbetoDtGps
    Dim strSql As String

    Try
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        Using adp As New SqlDataAdapter(com)
          ' The table is created just before Fill, so an empty Gps table comes back as a table
          ' with no rows, not as Nothing.
          dt = New clsRalbetoDbGps.clsRalbetoDtGps
          adp.Fill(dt)
        End Using
      End Using

      Return dt
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns all records in table "Gps" in a typed data table.
  '' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) _
      As clsRalbetoDbGps.clsRalbetoDtGps
    Dim dt As clsRalbetoDbGps.clsRalbetoDtGps
    Dim strSql As String

    Try
      ' Only column names, each with an optional ASC or DESC, pass. That allows "[TimeStampUTC]
      ' DESC, [GpsID]" but rejects quotes, parentheses and semicolons before the text is joined
      ' into the SQL. An empty or Nothing sort string also fails here and reaches the caller
      ' wrapped in an ApplicationException.
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      ' The checked sort text is appended exactly as given. A column name that passes the check
      ' but that Gps lacks makes the query itself fail with a SqlException, which the Catch wraps.
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] ORDER BY " &
               strOrderBy

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        Using adp As New SqlDataAdapter(com)
          dt = New clsRalbetoDbGps.clsRalbetoDtGps
          adp.Fill(dt)
        End Using
      End Using

      Return dt
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns all records in table "Gps" in a typed data table.
  '' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDbGps.clsRalbetoDtGps
    Dim dt As clsRalbetoDbGps.clsRalbetoDtGps
    Dim strSql As String
    Dim aspParam As SqlParameter
    Dim lstColumns As List(Of String)

    Try
      lstColumns = New List(Of String)()
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      ' Every parameter becomes an equality test here. For LIKE matching on String values, the
      ' Like variants take the same kind of parameters.
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", aspParam.ParameterName))
        End If
        lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
      Next
      If lstColumns.Count > 0 Then
        strSql &= String.Concat(" WHERE ", Join(lstColumns.ToArray(), " AND "))
      End If

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        com.Parameters.AddRange(aspParams)
        Using adp As New SqlDataAdapter(com)
          dt = New clsRalbetoDbGps.clsRalbetoDtGps
          ' Zero matches leave the new typed table empty rather than returning Nothing.
          adp.Fill(dt)
        End Using
      End Using

      Return dt
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns all records in table "Gps" in a typed data table.
  '' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
                                          ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbGps.clsRalbetoDtGps
    Dim dt As clsRalbetoDbGps.clsRalbetoDtGps
    Dim strSql As String
    Dim aspParam As SqlParameter
    Dim lstColumns As List(Of String)

    Try
      lstColumns = New List(Of String)()
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", aspParam.ParameterName))
        End If
        lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
      Next
      If lstColumns.Count > 0 Then
        strSql &= String.Concat(" WHERE ", Join(lstColumns.ToArray(), " AND "))
      End If
      ' The sort check runs after the WHERE text is built but before any database work, so an
      ' invalid sort throws without using the connection.
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      ' Example: @EmployeeID = 7 and the sort "[TimeStampUTC] DESC" give "... FROM [Gps] WHERE
      ' [EmployeeID] = @EmployeeID ORDER BY [TimeStampUTC] DESC".
      strSql &= String.Concat(" ORDER BY ", strOrderBy)

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        com.Parameters.AddRange(aspParams)
        Using adp As New SqlDataAdapter(com)
          dt = New clsRalbetoDbGps.clsRalbetoDtGps
          adp.Fill(dt)
        End Using
      End Using

      Return dt
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns all records in table "Gps" in a typed data table.
  '' </summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDbGps.clsRalbetoDtGps
    Dim dt As clsRalbetoDbGps.clsRalbetoDtGps
    Dim strSql As String
    Dim aspParam As SqlParameter
    Dim lstColumns As List(Of String)

    Try
      lstColumns = New List(Of String)()
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", aspParam.ParameterName))
        End If
        ' String and non-String filters can be mixed. For example, @DeviceName = "A%" and @GpsID =
        ' 12 produce "[DeviceName] LIKE @DeviceName AND [GpsID] = @GpsID".
        If TypeOf aspParam.Value Is String Then
          lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] LIKE ", aspParam.ParameterName))
        Else
          lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
        End If
      Next
      If lstColumns.Count > 0 Then
        strSql &= String.Concat(" WHERE ", Join(lstColumns.ToArray(), " AND "))
      End If

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        com.Parameters.AddRange(aspParams)
        Using adp As New SqlDataAdapter(com)
          dt = New clsRalbetoDbGps.clsRalbetoDtGps
          adp.Fill(dt)
        End Using
      End Using

      Return dt
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns all records in table "Gps" in a typed data table.
  '' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
                                              ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbGps.clsRalbetoDtGps
    Dim dt As clsRalbetoDbGps.clsRalbetoDtGps
    Dim strSql As String
    Dim aspParam As SqlParameter
    Dim lstColumns As List(Of String)

    Try
      lstColumns = New List(Of String)()
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", aspParam.ParameterName))
        End If
        If TypeOf aspParam.Value Is String Then
          lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] LIKE ", aspParam.ParameterName))
        Else
          lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
        End If
      Next
      If lstColumns.Count > 0 Then
        strSql &= String.Concat(" WHERE ", Join(lstColumns.ToArray(), " AND "))
      End If
      ' The WHERE part must come before ORDER BY in the statement, which is why the checked sort
      ' text is appended last.
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      strSql &= String.Concat(" ORDER BY ", strOrderBy)

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        com.Parameters.AddRange(aspParams)
        Using adp As New SqlDataAdapter(com)
          dt = New clsRalbetoDbGps.clsRalbetoDtGps
          adp.Fill(dt)
        End Using
      End Using

      Return dt
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns one or more records in table "Gps" in a typed data table.
  '' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intGpsID As Integer) As clsRalbetoDbGps.clsRalbetoDtGps
    Dim dt As clsRalbetoDbGps.clsRalbetoDtGps
    Dim strSql As String

    Try
      ' A table is returned rather than a row, so a missing ID gives an empty table instead of
      ' Nothing, and every row whose GpsID equals the argument is kept.
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID"

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        com.Parameters.AddWithValue("@GpsID", intGpsID)
        Using adp As New SqlDataAdapter(com)
          dt = New clsRalbetoDbGps.clsRalbetoDtGps
          adp.Fill(dt)
        End Using
      End Using

      Return dt
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns one or more records in table "Gps" in a typed data table.
  '' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intGpsID As Integer) _
      As clsRalbetoDbGps.clsRalbetoDtGps
    Dim dt As clsRalbetoDbGps.clsRalbetoDtGps
    Dim strSql As String

    Try
      ' The sort is checked before the SQL is built, and it orders only the rows whose GpsID
      ' equals the argument.
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID ORDER BY " & strOrderBy

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        com.Parameters.AddWithValue("@GpsID", intGpsID)
        Using adp As New SqlDataAdapter(com)
          dt = New clsRalbetoDbGps.clsRalbetoDtGps
          adp.Fill(dt)
        End Using
      End Using

      Return dt
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns all records in table "Gps" in a clsRalbetoDsGps data set.
  '' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsGps
    Dim ds As clsRalbetoDsGps
    Dim strSql As String

    Try
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        Using adp As New SqlDataAdapter(com)
          ds = New clsRalbetoDsGps
          ' Rows go into the data set's "Gps" table, the same table GetRecordLike fills, so
          ' callers read results through that name.
          adp.Fill(ds, "Gps")
        End Using
      End Using

      Return ds
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns all records in table "Gps" in a clsRalbetoDsGps data set.
  '' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsGps
    Dim ds As clsRalbetoDsGps
    Dim strSql As String

    Try
      ' Checked first, so an invalid or empty sort string fails before the command is created.
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] ORDER BY " & strOrderBy

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        Using adp As New SqlDataAdapter(com)
          ds = New clsRalbetoDsGps
          adp.Fill(ds, "Gps")
        End Using
      End Using

      Return ds
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

  '' <summary>
  '' Returns all records in table "Gps" in a clsRalbetoDsGps data set.
  '' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) _
      As clsRalbetoDsGps
    Dim ds As clsRalbetoDsGps
    Dim strSql As String
    Dim aspParam As SqlParameter
    Dim lstColumns As List(Of String)

    Try
      lstColumns = New List(Of String)()
      strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", aspParam.ParameterName))
        End If
        ' Every parameter is an equality test. A name that is not a Gps column fails in SQL Server
        ' and reaches the caller wrapped in an ApplicationException.
        lstColumns.Add(String.Concat("[", aspParam.ParameterName.Trim("@"c), "] = ", aspParam.ParameterName))
      Next
      If lstColumns.Count > 0 Then
        strSql &= String.Concat(" WHERE ", Join(lstColumns.ToArray(), " AND "))
      End If

      Using com As New SqlCommand(strSql, scConnection)
        com.CommandTimeout = 15
        com.Parameters.AddRange(aspParams)
        Using adp As New SqlDataAdapter(com)
          ds = New clsRalbetoDsGps
          adp.Fill(ds, "Gps")
        End Using
      End Using

      Return ds
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
    End Try
  End Function

End Class
