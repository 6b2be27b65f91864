#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

#Region " Public Methods "

#Region " GetRecord "

#Region " Simple Update - Using Parameters "

  ''' <summary>
  ''' Looks up order lines by order and product ID on a new connection built from
  ''' Connection.RalbetoConnectionString. When nothing matches, it still returns a data set with an
  ''' empty "OrdersDetails" table, never Nothing.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal intOrderID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrdersDetails

    Try
      ' The SQL command to execute.
      Dim strSql As String = "SELECT " & _
                              "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
                           "FROM [OrdersDetails] " & _
                           "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

      ' Connect to the database and create an adapter to use to retreive the data.
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open the SQL connection.
        cnConnection.Open()

        ' Create a SQL command to retreive with.
        Using cmdCommand As New SqlCommand(strSql, cnConnection)
          ' Give it some time to try before it gives up.
          cmdCommand.CommandTimeout = 15 ' Seconds
          ' Add the parameters and set their values.
          cmdCommand.Parameters.AddWithValue("@OrderID", intOrderID)
          ' AddWithValue infers an Int parameter from each Integer argument, so both conditions
          ' are integer equality.
          cmdCommand.Parameters.AddWithValue("@ProductID", intProductID)
          ' Create an adapter with the command.
          Using daAdapter As New SqlDataAdapter(cmdCommand)
            ' Create a typed dataset to fill
            Dim dsData As New clsRalbetoDsOrdersDetails
            ' Use the adapter to fill the datset
            daAdapter.Fill(dsData, "OrdersDetails")

            ' Returning here disposes the adapter, command and connection on the way out. The
            ' filled data set no longer needs the connection after Fill.
            Return dsData
          End Using
        End Using
        ' Close the SQL connection.
        cnConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' A thread abort is passed on unchanged, so callers see the abort itself rather than an
      ' ApplicationException wrapped around it.
      Throw
    Catch ex As Exception
      ' Every other failure reaches the caller as an ApplicationException with the original as
      ' InnerException. This includes a failed connection, an unknown column named by a
      ' parameter, and the 15 second command timeout.
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Complex Update - Using Parameter Objects "

  ''' <summary>
  ''' Builds the WHERE clause from the parameter names and fills a typed data set on its own
  ''' connection. An empty parameter list gives no WHERE clause and returns every row. The
  ''' parameter objects are added to this command's collection, and a SqlParameter can belong to
  ''' only one collection, so each call needs new SqlParameter instances.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      ' Holds one condition per parameter in ParamArray order, so the WHERE clause lists the
      ' columns in the order the caller passed them.
      Dim strWhere As New List(Of String)

      ' The SQL command to execute.
      strSql = "SELECT " & _
               "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
               "FROM [OrdersDetails]"

      ' Construct the WHERE clause
      For Each spParam In aspParams
        ' The parameter name doubles as the column name, so it must be "@" followed by the exact
        ' column name, e.g. "@OrderItemStatusCode". This exception is raised inside the Try, so
        ' the catch below wraps it and callers see it behind the method's own message prefix.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim strips every "@" at either end of the name, so "@OrderID" becomes "[OrderID] =
        ' @OrderID". Each parameter adds one term and the terms are joined with AND, so every
        ' extra parameter narrows the result.
        strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' If we have something, add it to the SQL.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' Connect to the database and create an adapter to use to retreive the data.
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open the SQL connection.
        cnConnection.Open()

        ' Create a SQL command to retreive with.
        Using cmdCommand As New SqlCommand(strSql, cnConnection)
          ' Give it some time to try before it gives up.
          cmdCommand.CommandTimeout = 15 ' Seconds
          ' Add the parameters and set their values.
          cmdCommand.Parameters.AddRange(aspParams)
          ' Create an adapter with the command.
          Using daAdapter As New SqlDataAdapter(cmdCommand)
            ' Create a typed dataset to fill
            Dim dsData As New clsRalbetoDsOrdersDetails
            ' Use the adapter to fill the datset
            daAdapter.Fill(dsData, "OrdersDetails")

            Return dsData
          End Using
        End Using
        ' Close the SQL connection.
        cnConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Like Update - Using Params "

#Region " Complex Update - Using Paramter Objects "

  ''' <summary>
  ''' Same as the parameter form of GetRecord, except that string values are matched with LIKE and
  ''' all other values with "=". Zero parameters return the whole table.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhere As New List(Of String)

      ' The SQL command to execute.
      strSql = "SELECT " & _
             "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
             "FROM [OrdersDetails]"

      ' Construct the WHERE clause
      For Each spParam In aspParams
        ' A Nothing entry in the ParamArray fails here with a NullReferenceException, which the
        ' catch wraps like any other error.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Only a String value is matched with LIKE. Wildcards such as "%" or "_" must already be
        ' in the value, because none are added here. Integers, dates, Nothing and DBNull.Value
        ' all take the "=" branch.
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' With DBNull.Value as the value, this term reads "= NULL". Under SQL Server's default
          ' ANSI_NULLS setting that matches no rows, so this branch cannot select rows where the
          ' column is NULL.
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' If we have something, add it to the SQL.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' Connect to the database and create an adapter to use to retreive the data.
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open the SQL connection.
        cnConnection.Open()

        ' Create a SQL command to retreive with.
        Using cmdCommand As New SqlCommand(strSql, cnConnection)
          ' Give it some time to try before it gives up.
          cmdCommand.CommandTimeout = 15 ' Seconds
          ' Add the parameters and set their values.
          cmdCommand.Parameters.AddRange(aspParams)
          ' Create an adapter with the command.
          Using daAdapter As New SqlDataAdapter(cmdCommand)
            ' Create a typed dataset to fill
            Dim dsData As New clsRalbetoDsOrdersDetails
            ' Use the adapter to fill the datset
            daAdapter.Fill(dsData, "OrdersDetails")

            Return dsData
          End Using
        End Using
        ' Close the SQL connection.
        cnConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#End Region

#End Region

#Region " GetDataRow "

#Region " Simple GetDataRow - No Params "

  ''' <summary>
  ''' Runs on the caller's connection, which this method never opens or closes itself. Fill opens
  ''' a closed connection only for the duration of the call and leaves an open one open. With no
  ''' WHERE or ORDER BY, the row returned is whichever one the server sends first.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails
  ' Stays Nothing when the query returns no rows, which is how callers tell "not found" apart
  ' from a found row.
  Dim drReturn As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails = Nothing

    Try
      ' The SQL command to execute.
      Dim strSql As String = "SELECT " & _
                             "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
                           "FROM [OrdersDetails]"

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Using dtData As New clsRalbetoDtOrdersDetails
            ' Add rows to the DataTable
            daAdapter.Fill(dtData)
            ' Check how many records where added
            If dtData.Rows.Count > 0 Then
              ' If we have a record, return it
              drReturn = dtData.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message names the method and the table, and the original exception stays available
      ' as InnerException.
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

    ' Reached only when the query succeeded, with either the first row or Nothing.
    Return drReturn

  End Function

#End Region

#Region " Complex GetDataRow - Using Params "

  ''' <summary>
  ''' Same first-row rule as the unfiltered GetDataRow, restricted by the parameters. When several
  ''' rows match, only the first one sent is returned and the rest are dropped.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails
  Dim drReturn As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails = Nothing

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhere As New List(Of String)

      ' The SQL command to execute.
      strSql = "SELECT " & _
               "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
               "FROM [OrdersDetails]"

      ' Construct the WHERE clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' If we have something, add it to the SQL.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Add the parameters and set their values.
        cmdCommand.Parameters.AddRange(aspParams)
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Using dtData As New clsRalbetoDtOrdersDetails
            ' Add rows to the DataTable
            daAdapter.Fill(dtData)
            ' Check how many records where added
            If dtData.Rows.Count > 0 Then
              ' If we have a record, return it
              drReturn = dtData.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

    ' Nothing here means no row matched every parameter.
    Return drReturn

  End Function

#End Region

#Region " LIKE GetDataRow - Using Params "

  ''' <summary>
  ''' Row form of the LIKE search. A pattern that matches many rows still yields only the first
  ''' one sent, and the string and non-string rules are the same as in GetRecordLike.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails
  Dim drReturn As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails = Nothing

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhere As New List(Of String)

      ' The SQL command to execute.
      strSql = "SELECT " & _
               "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
               "FROM [OrdersDetails]"

      ' Construct the WHERE clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The same string test as in GetRecordLike decides between LIKE and "=" for each
        ' parameter.
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' If we have something, add it to the SQL.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Add the parameters and set their values.
        cmdCommand.Parameters.AddRange(aspParams)
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Using dtData As New clsRalbetoDtOrdersDetails
            ' Add rows to the DataTable
            daAdapter.Fill(dtData)
            ' Check how many records where added
            If dtData.Rows.Count > 0 Then
              ' If we have a record, return it
              drReturn = dtData.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

    ' Nothing here means no row matched every LIKE and "=" term.
    Return drReturn

  End Function

#End Region

#Region " Simple GetDataRow "

  ''' <summary>
  ''' Looks up by the order and product pair on the caller's connection, and returns Nothing when
  ''' no row has that pair.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer) As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails
  Dim drReturn As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails = Nothing

    Try
      ' The SQL command to execute.
      Dim strSql As String = "SELECT " & _
                             "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
                           "FROM [OrdersDetails] " & _
                           "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Add the parameters and set their values.
        cmdCommand.Parameters.AddWithValue("@OrderID", intOrderID)
        cmdCommand.Parameters.AddWithValue("@ProductID", intProductID)
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Using dtData As New clsRalbetoDtOrdersDetails
            ' Add rows to the DataTable
            daAdapter.Fill(dtData)
            ' Check how many records where added
            If dtData.Rows.Count > 0 Then
              ' If we have a record, return it
              drReturn = dtData.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

    ' Nothing here means no row exists for that order and product pair.
    Return drReturn

  End Function

#End Region

#End Region

#Region " GetDataTable "

#Region " Simple GetDataTable - No Params "

  ''' <summary>
  ''' Returns every row of the table on the caller's connection. No rows gives an empty table, not
  ''' Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails

    Try
      ' The SQL command to execute.
      Dim strSql As String = "SELECT " & _
                             "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
                           "FROM [OrdersDetails]"

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Dim dtData As New clsRalbetoDtOrdersDetails
          ' Add rows to the DataTable
          daAdapter.Fill(dtData)
          ' Return the DataTable
          Return dtData
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' strOrderBy is placed into the SQL text as written, not passed as a parameter. It must
  ''' therefore be a valid ORDER BY list over this table's columns, e.g. "[OrderID], [ProductID]
  ''' DESC". An empty string leaves the rows unsorted.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails

    Try
      ' The SQL command to execute.
      Dim strSql As String = "SELECT " & _
                             "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
                           "FROM [OrdersDetails] " & _
                           "ORDER BY " & OrderByTerm(strOrderBy)

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Dim dtData As New clsRalbetoDtOrdersDetails
          ' Add rows to the DataTable
          daAdapter.Fill(dtData)
          ' Return the DataTable
          Return dtData
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Complex GetDataTable - Using Params "

  ''' <summary>
  ''' Equality filter on the caller's connection. The naming rule and the one-use rule for
  ''' parameter objects from the parameter form of GetRecord apply here too.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhere As New List(Of String)

      ' The SQL command to execute.
      strSql = "SELECT " & _
               "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
               "FROM [OrdersDetails]"

      ' Construct the WHERE clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' If we have something, add it to the SQL.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Add the parameters and set their values.
        cmdCommand.Parameters.AddRange(aspParams)
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Dim dtData As New clsRalbetoDtOrdersDetails
          ' Add rows to the DataTable
          daAdapter.Fill(dtData)
          ' Return the DataTable
          Return dtData
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' The WHERE clause must be appended before ORDER BY, or the SQL is invalid. strOrderBy follows
  ''' the same rules as in the unfiltered GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhere As New List(Of String)

      ' The SQL command to execute.
      strSql = "SELECT " & _
               "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
               "FROM [OrdersDetails]"

      ' Construct the WHERE clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' If we have something, add it to the SQL.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      ' Add the 'order by' clause
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Add the parameters and set their values.
        cmdCommand.Parameters.AddRange(aspParams)
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Dim dtData As New clsRalbetoDtOrdersDetails
          ' Add rows to the DataTable
          daAdapter.Fill(dtData)
          ' Return the DataTable
          Return dtData
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Like GetDataTable - Using Params "

  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhere As New List(Of String)

      ' The SQL command to execute.
      strSql = "SELECT " & _
               "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
               "FROM [OrdersDetails]"

      ' Construct the WHERE clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String values use LIKE and everything else uses "=". That includes a numeric value
        ' passed for a text column.
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' If we have something, add it to the SQL.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Add the parameters and set their values.
        cmdCommand.Parameters.AddRange(aspParams)
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Dim dtData As New clsRalbetoDtOrdersDetails
          ' Add rows to the DataTable
          daAdapter.Fill(dtData)
          ' Return the DataTable
          Return dtData
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Filters as GetDataTableLike does, then sorts. ORDER BY is appended last, after the WHERE
  ''' clause, and strOrderBy is inserted as SQL text, as in GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhere As New List(Of String)

      ' The SQL command to execute.
      strSql = "SELECT " & _
               "[OrderID], " & _
                              "[ProductID], [OrderItemType], " & _
                              "[ItemUnitPrice], [ItemQuantity], " & _
                              "[OrderItemWeight], " & _
                              "[ProductPick], " & _
                              "[PriceChangeReason], " & _
                              "[OrderItemWeightBased], " & _
                              "[InPickingList], " & _
                              "[OrderItemNote], " & _
                              "[OrderItemQuantity], " & _
                              "[OrderDetailsID], " & _
                              "[OrderItemPickInfo], " & _
                              "[OrderItemStatusCode], " & _
                              "[OrderItemReady] " & _
               "FROM [OrdersDetails]"

      ' Construct the WHERE clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The LIKE or "=" choice is made per parameter, so one call can mix pattern terms and
        ' exact terms.
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' If we have something, add it to the SQL.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      ' Add the order by
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create a new SQL command
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set the SQL command timeout
        cmdCommand.CommandTimeout = 15
        ' Add the parameters and set their values.
        cmdCommand.Parameters.AddRange(aspParams)
        ' Create a SQL data adapter.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Create a DataTable
          Dim dtData As New clsRalbetoDtOrdersDetails
          ' Add rows to the DataTable
          daAdapter.Fill(dtData)
          ' Return the DataTable
          Return dtData
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#End Region

#End Region

End Class
