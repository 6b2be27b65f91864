Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPoDDevice

#Region " Methods: Data Retrieval "

  ''' <summary>
  ''' Returns a typed table, not a data set, holding the rows for one DeviceID. strOrderBy is
  ''' appended to the SQL text unchanged, so it must be a complete ORDER BY list such as
  ''' "[DeviceName] DESC". An empty string leaves the rows unsorted.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal intDeviceID As Integer) As clsRalbetoDtPoDDevice
    Dim dtData As clsRalbetoDtPoDDevice

    ' Any failure here, including opening the connection or a timeout, reaches the caller as an
    ' ApplicationException with the original as InnerException. Only ThreadAbortException passes
    ' through unwrapped.
    Try
      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID ORDER BY " & OrderByTerm(strOrderBy)

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' The connection is opened inside the Using block, so End Using disposes it on every path,
        ' including when Fill throws.
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          ' The value is in seconds. A query still running after 15 s raises a SqlException, which
          ' the catch below wraps. The ADO.NET default is 30.
          scSelect.CommandTimeout = 15
          ' AddWithValue infers an int parameter from the Integer argument.
          scSelect.Parameters.AddWithValue("@DeviceID", intDeviceID)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dtData = New clsRalbetoDtPoDDevice()
            ' Fill matches result columns to the typed table's columns by name, so the SELECT list
            ' must keep the same column names.
            daAdapter.Fill(dtData)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataTable: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Returns every row of PoDDevice, in whatever order the database chooses.
  ''' </summary>
  Friend Shared Function GetDataSet() As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            ' Fill puts the rows into the data set's table named "PoDDevice". If the typed data
            ' set named its table differently, Fill would add a second, untyped table instead.
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataSet: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Returns all rows sorted by strOrderBy, which is appended unchanged as in GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] ORDER BY " & OrderByTerm(strOrderBy)

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataSet: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Exact-match filter with one parameter per column. Calling with no arguments passes an empty
  ''' array, not Nothing, and returns the whole table.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      Dim lstConditions As New List(Of String)()

      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
      For Each spParam As SqlParameter In aspParams
        ' This exception is raised inside the Try, so the catch below wraps it again. The caller
        ' sees it as the InnerException of the method's own ApplicationException.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The parameter name, with '@' trimmed from both ends, is also used as the column name, so
        ' "@DeviceName" becomes "[DeviceName] = @DeviceName". A name that is not a column of
        ' PoDDevice makes the query fail. A DBNull value gives "= NULL", which matches no rows
        ' under SQL Server's default ANSI_NULLS setting.
        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstConditions.Count > 0 Then
        ' Conditions are joined with AND. For example, "@DeviceID" and "@DeviceName" give "WHERE
        ' [DeviceID] = @DeviceID AND [DeviceName] = @DeviceName". With no parameters there is no
        ' WHERE clause and every row is returned.
        strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
      End If

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15
          ' These are the caller's own SqlParameter objects. A SqlParameter can belong to only one
          ' parameter collection at a time, so each call needs new instances, not ones already
          ' added to another command.
          scSelect.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataSet: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same as GetDataSet with parameters, then sorted by strOrderBy, which follows the same rules as
  ''' in GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      Dim lstConditions As New List(Of String)()

      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
      End If

      ' ORDER BY must follow the WHERE clause, so it is appended last.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15
          scSelect.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataSet: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same as GetDataSet with parameters, except that string values are matched with LIKE.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      Dim lstConditions As New List(Of String)()

      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Only a String value is compared with LIKE, so the caller supplies any wildcards, as in
        ' "Truck%". A string with no wildcard behaves as an equality match. DBNull and all
        ' non-string values fall through to "=".
        If TypeOf spParam.Value Is String Then
          '-- Use a LIKE for strings.
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          '-- Do not use LIKE for non-strings.
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
      End If

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15
          scSelect.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataSet: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same as GetDataSetLike, then sorted by strOrderBy, which is appended unchanged.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      Dim lstConditions As New List(Of String)()

      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          '-- Use a LIKE for strings.
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          '-- Do not use LIKE for non-strings.
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
      End If

      ' Appended after the WHERE clause, which ORDER BY must follow.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15
          scSelect.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataSet: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Returns a data set with the row for one DeviceID. Its table is empty when no device has that
  ''' ID.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal intDeviceID As Integer) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15
          scSelect.Parameters.AddWithValue("@DeviceID", intDeviceID)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataSet: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same as GetDataSet(intDeviceID), sorted by strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal intDeviceID As Integer) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID ORDER BY " & OrderByTerm(strOrderBy)

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15
          scSelect.Parameters.AddWithValue("@DeviceID", intDeviceID)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataSet: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same query and result as GetDataSet(intDeviceID). The table is empty when no device has that
  ''' ID.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal intDeviceID As Integer) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15
          scSelect.Parameters.AddWithValue("@DeviceID", intDeviceID)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetRecord: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same query and result as GetDataSet with parameters.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      Dim lstConditions As New List(Of String)()

      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
      End If

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15
          scSelect.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetRecord: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same query and result as GetDataSetLike.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
    Dim dsData As clsRalbetoDsPoDDevice

    Try
      Dim lstConditions As New List(Of String)()

      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          '-- Use a LIKE for strings.
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          '-- Do not use LIKE for non-strings.
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
      End If

      '-- Open a connection to the database, and get the data.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scSelect As New SqlCommand(strSQL, scConnection)
          scSelect.CommandTimeout = 15
          scSelect.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scSelect)
            dsData = New clsRalbetoDsPoDDevice
            daAdapter.Fill(dsData, "PoDDevice")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetRecord: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    Return dsData
  End Function

#End Region

#Region " Methods: Data Row Retrieval "

  ''' <summary>
  ''' Uses the caller's connection, which the caller owns and disposes. Fill opens the connection if
  ''' it is closed and closes it again afterwards; an open connection is left open. Only the first
  ''' row is kept, and with no ORDER BY the database does not define which row that is. Returns
  ''' Nothing when the table is empty.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrPoDDevice
    Dim drData As clsRalbetoDrPoDDevice = Nothing

    Try
      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

      '-- Use the provided connection to compile the data.
      Using scSelect As New SqlCommand(strSQL, scConnection)
        scSelect.CommandTimeout = 15

        Using daAdapter As New SqlDataAdapter(scSelect)
          Using dtData As New clsRalbetoDtPoDDevice()
            daAdapter.Fill(dtData)

            ' Rows beyond the first are dropped, and drData stays Nothing when nothing matched.
            If dtData.Rows.Count > 0 Then
              drData = DirectCast(dtData.Rows(0), clsRalbetoDrPoDDevice)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataRow: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    '-- Return the retrieved data.
    Return drData
  End Function

  ''' <summary>
  ''' Same filter rules as GetDataSet with parameters, on the caller's connection. Returns only the
  ''' first matching row, or Nothing.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPoDDevice
    Dim drData As clsRalbetoDrPoDDevice = Nothing

    Try
      Dim lstConditions As New List(Of String)()

      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
      End If

      '-- Use the provided connection to compile the data.
      Using scSelect As New SqlCommand(strSQL, scConnection)
        scSelect.CommandTimeout = 15
        scSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scSelect)
          Using dtData As New clsRalbetoDtPoDDevice()
            daAdapter.Fill(dtData)

            If dtData.Rows.Count > 0 Then
              drData = DirectCast(dtData.Rows(0), clsRalbetoDrPoDDevice)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataRow: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    '-- Return the retrieved data.
    Return drData
  End Function

  ''' <summary>
  ''' Same LIKE rules as GetDataSetLike, on the caller's connection. Returns only the first matching
  ''' row, or Nothing.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPoDDevice
    Dim drData As clsRalbetoDrPoDDevice = Nothing

    Try
      Dim lstConditions As New List(Of String)()

      '-- Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          '-- Use a LIKE for strings.
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          '-- Do not use LIKE for non-strings.
          lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")
      End If

      '-- Use the provided connection to compile the data.
      Using scSelect As New SqlCommand(strSQL, scConnection)
        scSelect.CommandTimeout = 15
        scSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scSelect)
          Using dtData As New clsRalbetoDtPoDDevice()
            daAdapter.Fill(dtData)

            If dtData.Rows.Count > 0 Then
              drData = DirectCast(dtData.Rows(0), clsRalbetoDrPoDDevice)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      '-- The thread abort exception is triggered by Response.Redirect 
      '   after sending an HTTP 302 message to the browser.
      '   Therefore, the exception must be rethrown.
      Throw
    Catch ex As Exception
      '-- Pass an error up to the UI.
      Throw New ApplicationException( _
        "clsRalbetoDbPoDDevice.GetDataRow: " & _
        "Error retrieving data from table ""PoDDevice"": " & _
        ex.Message, ex)
    End Try

    '-- Return the retrieved data.
    Return drData
  End Function

#End Region

End Class
