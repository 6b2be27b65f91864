Option Strict On
Option Explicit On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbDelivery

  ' Build an ORDER BY list from column names of the Delivery table with optional ASC/DESC.
  Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
    ' Nothing leaves the rows unsorted; only a non-Nothing string is checked below.
    If strOrderBy Is Nothing Then Return "(SELECT NULL)"
    Dim astrColumns() As String = {FieldNameDeliveryID, FieldNameVehicleID, FieldNameEmployeeID, FieldNameDeliveryDate, FieldNameDeliveryInactive}
    Dim aryItems As New List(Of String)
    For Each strItem As String In strOrderBy.Split(","c)
      ' Each comma-separated item must be a column name with at most one direction word, and runs
      ' of spaces, tabs or line breaks count as one separator. An empty item, as from "" or a
      ' trailing comma, has no parts and is rejected.
      Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      Dim strColumn As String = astrParts(0)
      ' Brackets are stripped only when something lies between them, so "[]" stays as is and then
      ' fails the column lookup.
      If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
        strColumn = strColumn.Substring(1, strColumn.Length - 2)
      End If
      ' Array.Find returns the entry from the column list, not the caller's text, so only the five
      ' known names reach the SQL, spelled as declared. Example: "deliverydate desc, [vehicleid]"
      ' becomes "[DeliveryDate] DESC, [VehicleID]".
      Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
      If strMatch Is Nothing Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      Dim strDirection As String = String.Empty
      If astrParts.Length = 2 Then
        If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
          strDirection = " ASC"
        ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
          strDirection = " DESC"
        Else
          Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
      End If
      aryItems.Add("[" & strMatch & "]" & strDirection)
    Next
    Return String.Join(", ", aryItems.ToArray)
  End Function

  ' Update a data row value(s) in the Delivery database table.
  Friend Shared Sub Update(ByVal intDeliveryID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    Dim aryFields As New List(Of String)
    Try
      For Each oParam As SqlParameter In aspParams
        If Not oParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
        End If
        ' The column name comes from the parameter name, so "@VehicleID" yields "[VehicleID] =
        ' @VehicleID". At least one parameter is needed, since an empty SET list is not valid SQL.
        ' None may be named "@DeliveryID", which is already used for the key.
        aryFields.Add("[" & oParam.ParameterName.TrimStart("@"c) & "] = " & oParam.ParameterName)
      Next
      strSql = "UPDATE [Delivery] SET " & String.Join(", ", aryFields.ToArray) & " WHERE [DeliveryID] = @DeliveryID"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open the database connection.
        scConnection.Open()
        ' Setup the database command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          ' Commands wait at most 15 seconds, half the SqlCommand default of 30.
          scCommand.CommandTimeout = 15
          scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
          ' An SqlParameter can belong to only one parameter collection at a time. Callers must
          ' pass new parameter objects on each call rather than reuse ones added to an earlier
          ' command.
          scCommand.Parameters.AddRange(aspParams)
          ' Run the database command.
          scCommand.ExecuteNonQuery()
        End Using
        ' Close database connection.
        scConnection.Close()
      End Using


    Catch exThread As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown unwrapped so they are not reported as data errors. Every other
      ' exception becomes an ApplicationException naming the method and table, with the original
      ' as the inner exception.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Update: Error updating record in table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  ' Update a data row value(s) in the Delivery database table.
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal dtDeliveryDate As Date, ByVal blnDeliveryInactive As Boolean)
    ' The caller owns scConnection: it must already be open, and it is neither opened nor closed
    ' here. If a local transaction is pending on it, use the overload that takes the transaction,
    ' because SqlClient rejects commands on that connection that lack it.
    Dim strSql As String
    Try
      strSql = "UPDATE [Delivery] SET [VehicleID] = @VehicleID, [EmployeeID] = @EmployeeID, [DeliveryDate] = @DeliveryDate, [DeliveryInactive] = @DeliveryInactive WHERE [DeliveryID] = @DeliveryID"
      ' Setup the database command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
        scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
        scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
        ' DeliveryDate is sent as SQL datetime, whose range is narrower than Date's, so an unset
        ' Date (its default value) makes the update fail.
        scCommand.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = dtDeliveryDate
        scCommand.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = blnDeliveryInactive
        ' Run the database command.
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Update: Error updating record in table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  ' Update a data row value(s) in the Delivery database table.
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrDelivery)
    Dim strSql As String
    Try
      strSql = "UPDATE [Delivery] SET [VehicleID] = @VehicleID, [EmployeeID] = @EmployeeID, [DeliveryDate] = @DeliveryDate, [DeliveryInactive] = @DeliveryInactive WHERE [DeliveryID] = @DeliveryID"
      ' Setup the database command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        ' Values are read from the row by column name and sent as they are. The row's own
        ' DeliveryID picks the record to update.
        scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
        scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
        scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
        scCommand.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryDate)
        scCommand.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = drRow(FieldNameDeliveryInactive)
        ' Run the database command.
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Update: Error updating record in table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  ' Update a data row value(s) in the Delivery database table.
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    Dim aryFields As New List(Of String)
    Try
      For Each oParam As SqlParameter In aspParams
        If Not oParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
        End If
        aryFields.Add("[" & oParam.ParameterName.TrimStart("@"c) & "] = " & oParam.ParameterName)
      Next
      strSql = "UPDATE [Delivery] SET " & String.Join(", ", aryFields.ToArray) & " WHERE [DeliveryID] = @DeliveryID"
      ' Setup the database command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
        ' An SqlParameter can belong to only one parameter collection, so pass new parameter
        ' objects on each call.
        scCommand.Parameters.AddRange(aspParams)
        ' Run the database command.
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Update: Error updating record in table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  ' Update a data row value(s) in the Delivery database table.
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As Integer, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal dtDeliveryDate As Date, ByVal blnDeliveryInactive As Boolean)
    ' The command is enlisted in stTransaction. Commit or rollback stays with the caller, and
    ' nothing here rolls back on failure.
    Dim strSql As String
    Try
      strSql = "UPDATE [Delivery] SET [VehicleID] = @VehicleID, [EmployeeID] = @EmployeeID, [DeliveryDate] = @DeliveryDate, [DeliveryInactive] = @DeliveryInactive WHERE [DeliveryID] = @DeliveryID"
      ' Setup the database command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
        scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
        scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
        scCommand.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = dtDeliveryDate
        scCommand.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = blnDeliveryInactive
        ' Run the database command.
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Update: Error updating record in table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  ' Update a data row value(s) in the Delivery database table.
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrDelivery)
    Dim strSql As String

    Try
      strSql = "UPDATE [Delivery] SET [VehicleID] = @VehicleID, [EmployeeID] = @EmployeeID, [DeliveryDate] = @DeliveryDate, [DeliveryInactive] = @DeliveryInactive WHERE [DeliveryID] = @DeliveryID"
      ' Setup the database command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
        scCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
        scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
        scCommand.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryDate)
        scCommand.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = drRow(FieldNameDeliveryInactive)
        ' Run the database command.
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Update: Error updating record in table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  ' Update a data row value(s) in the Delivery database table.
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    Dim aryFields As New List(Of String)
    Try
      For Each oParam As SqlParameter In aspParams
        If Not oParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
        End If
        aryFields.Add("[" & oParam.ParameterName.TrimStart("@"c) & "] = " & oParam.ParameterName)
      Next
      strSql = "UPDATE [Delivery] SET " & String.Join(", ", aryFields.ToArray) & " WHERE [DeliveryID] = @DeliveryID"
      ' Setup the database command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
        ' An SqlParameter can belong to only one parameter collection, so pass new parameter
        ' objects on each call.
        scCommand.Parameters.AddRange(aspParams)
        ' Run the database command.
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Update: Error updating record in table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  ' Get a data row from the Delivery database table.
  Friend Shared Function GetDataRow() As clsRalbetoDrDelivery
    Dim drDelivery As clsRalbetoDrDelivery = Nothing
    Dim strSql As String
    Try
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      ' Get a connection to the database.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open the database connection.
        scConnection.Open()
        ' Setup the database command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          ' Use the adapter to get the records.
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Setup the data table.
            Using dtDelivery As New clsRalbetoDtDelivery()
              ' Fill the data table wit the data from the database.
              daAdapter.Fill(dtDelivery)
              ' With no WHERE clause and no ORDER BY, the first row is whichever the server
              ' returns first. Nothing is returned when the table is empty.
              If dtDelivery.Rows.Count > 0 Then drDelivery = CType(dtDelivery.Rows(0), clsRalbetoDrDelivery)
            End Using
          End Using
        End Using
        ' Close database connection.
        scConnection.Close()
      End Using


    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
    ' Return the requested data row.
    Return drDelivery
  End Function

  ' Get a data row from the Delivery database table.
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrDelivery
    Dim drDelivery As clsRalbetoDrDelivery = Nothing
    Dim strSql As String
    Dim aryWhere As New List(Of String)
    Try
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each oParam As SqlParameter In aspParams
        If Not oParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
        End If
        ' Trim removes "@" from both ends of the name, unlike TrimStart in Update. Each parameter
        ' adds an equality test joined with AND. With no parameters there is no WHERE clause, and
        ' any row may be returned.
        aryWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
      Next
      If aryWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If
      ' Get a connection to the database.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open the database connection.
        scConnection.Open()
        ' Setup the database command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          ' Use the adapter to get the records.
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Setup the data table.
            Using dtDelivery As New clsRalbetoDtDelivery()
              ' Fill the data table wit the data from the database.
              daAdapter.Fill(dtDelivery)
              ' Only the first match is returned, in no set order; Nothing is returned when no row
              ' matches.
              If dtDelivery.Rows.Count > 0 Then drDelivery = CType(dtDelivery.Rows(0), clsRalbetoDrDelivery)
            End Using
          End Using
        End Using
        ' Close database connection.
        scConnection.Close()
      End Using


    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
    ' Return the requested data row.
    Return drDelivery
  End Function

  ' Get a data row from the Delivery database table.
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrDelivery
    Dim drDelivery As clsRalbetoDrDelivery = Nothing
    Dim strSql As String
    Dim aryWhere As New List(Of String)
    Try
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each oParam As SqlParameter In aspParams
        If Not oParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
        End If
        ' LIKE or = is chosen by the runtime type of Value, not by the parameter's SqlDbType. A
        ' String value matches as a pattern and must carry its own wildcards, while other values
        ' match exactly.
        If TypeOf oParam.Value Is String Then
          aryWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
        Else
          aryWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If
      ' Get a connection to the database.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open the database connection.
        scConnection.Open()
        ' Setup the database command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          ' Use the adapter to get the records.
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Setup the data table.
            Using dtDelivery As New clsRalbetoDtDelivery()
              ' Fill the data table wit the data from the database.
              daAdapter.Fill(dtDelivery)
              If dtDelivery.Rows.Count > 0 Then drDelivery = CType(dtDelivery.Rows(0), clsRalbetoDrDelivery)
            End Using
          End Using
        End Using
        ' Close database connection.
        scConnection.Close()
      End Using


    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
    ' Return the requested data row.
    Return drDelivery
  End Function

  ' Get a data row from the Delivery database table.
  Friend Shared Function GetDataRow(ByVal intDeliveryID As Integer) As clsRalbetoDrDelivery
    Dim drDelivery As clsRalbetoDrDelivery = Nothing
    Dim strSql As String
    Try
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
      ' Get a connection to the database.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open the database connection.
        scConnection.Open()
        ' Setup the database command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          ' AddWithValue infers the SQL type from the Integer argument, which gives Int as
          ' declared for DeliveryID.
          scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
          ' Use the adapter to get the records.
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Setup the data table.
            Using dtDelivery As New clsRalbetoDtDelivery()
              ' Fill the data table wit the data from the database.
              daAdapter.Fill(dtDelivery)
              ' Nothing is returned when no row has this DeliveryID.
              If dtDelivery.Rows.Count > 0 Then drDelivery = CType(dtDelivery.Rows(0), clsRalbetoDrDelivery)
            End Using
          End Using
        End Using
        ' Close database connection.
        scConnection.Close()
      End Using


    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
    ' Return the requested data row.
    Return drDelivery
  End Function

  ' Get a data table from the Delivery database table.
  Friend Shared Function GetDataTable() As clsRalbetoDtDelivery
    Dim dtDelivery As clsRalbetoDtDelivery
    Dim strSql As String
    Try
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      ' Get a connection to the database.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open the database connection.
        scConnection.Open()
        ' Setup the database command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          ' Use the adapter to get the records.
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Setup the data table.
            dtDelivery = New clsRalbetoDtDelivery()
            ' Fill the data table wit the data from the database.
            daAdapter.Fill(dtDelivery)
          End Using
        End Using
        ' Close database connection.
        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
    ' Return the requested data table.
    Return dtDelivery
  End Function

  ' Get a data table from the Delivery database table.
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtDelivery
    Dim dtDelivery As clsRalbetoDtDelivery
    Dim strSql As String
    Try
      ' BuildOrderBy runs inside the Try, so an invalid sort list surfaces as the
      ' ApplicationException below, before any connection is opened.
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] ORDER BY " & BuildOrderBy(strOrderBy)
      ' Get a connection to the database.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open the database connection.
        scConnection.Open()
        ' Setup the database command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          ' Use the adapter to get the records.
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Setup the data table.
            dtDelivery = New clsRalbetoDtDelivery()
            ' Fill the data table wit the data from the database.
            daAdapter.Fill(dtDelivery)
          End Using
        End Using
        ' Close database connection.
        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
    ' Return the requested data table.
    Return dtDelivery
  End Function

  ' Get a data table from the Delivery database table.
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDelivery
    Dim dtDelivery As clsRalbetoDtDelivery
    Dim strSql As String
    Dim aryWhere As New List(Of String)
    Try
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each oParam As SqlParameter In aspParams
        If Not oParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
        End If
        ' Each parameter becomes an equality filter joined with AND; with none, the whole table is
        ' returned.
        aryWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
      Next
      If aryWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If
      ' Get a connection to the database.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open the database connection.
        scConnection.Open()
        ' Setup the database command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          ' Use the adapter to get the records.
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Setup the data table.
            dtDelivery = New clsRalbetoDtDelivery()
            ' Fill the data table wit the data from the database.
            daAdapter.Fill(dtDelivery)
          End Using
        End Using
        ' Close database connection.
        scConnection.Close()
      End Using


    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
    ' Return the requested data table.
    Return dtDelivery
  End Function

  ' Get a data table from the Delivery database table.
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDelivery
    Dim dtDelivery As clsRalbetoDtDelivery
    Dim strSql As String
    Dim aryWhere As New List(Of String)
    Try
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each oParam As SqlParameter In aspParams
        If Not oParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
        End If
        aryWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
      Next
      If aryWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If
      ' ORDER BY must follow the WHERE clause, so it is appended only after the filters are built.
      strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)
      ' Get a connection to the database.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open the database connection.
        scConnection.Open()
        ' Setup the database command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          ' Use the adapter to get the records.
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Setup the data table.
            dtDelivery = New clsRalbetoDtDelivery()
            ' Fill the data table wit the data from the database.
            daAdapter.Fill(dtDelivery)
          End Using
        End Using
        ' Close database connection.
        scConnection.Close()
      End Using


    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
    ' Return the requested data table.
    Return dtDelivery
  End Function

End Class
