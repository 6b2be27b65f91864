Imports VB = Microsoft.VisualBasic
Imports System.Globalization
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbVehicle

#Region " Table Specific Code "


#Region " FillLikeSort"

  ''' <summary>
  ''' Select rows from data table [Vehicle] given a filtered and ordered column.
  ''' </summary>
  ''' <param name="dsDataSet">Data set to fill with data.</param>
  ''' <param name="strOrderBy">Column to order by.</param>
  ''' <param name="scConnection">An <b>open</b> and initialised <see cref="SqlConnection">SqlConnection</see>.</param>
  ''' <param name="aspParams">Array of column parameters to select by.</param>
  ''' <remarks>[VehicleInactive] should be passed as an integer.</remarks>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

      Dim strWheres As New List(Of String)
      ' Each parameter name doubles as the column name. After trimming '@', "@CarPlate" becomes
      ' "[CarPlate] LIKE @CarPlate". With no parameters no WHERE clause is added, so every row is
      ' returned.
      For Each spParam As SqlParameter In aspParams
        ' The '@' is required because the same name is used as the SQL placeholder. A bad name
        ' stops the call before any command is built.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values are matched with LIKE, so callers can pass % and _ wildcards; a string
        ' with neither matches the value exactly. Other types, such as the integer for
        ' [VehicleInactive], use =. A numeric value passed as a string would still go through
        ' LIKE.
        If TypeOf (spParam.Value) Is String Then
          strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If strWheres.Count > 0 Then
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(strWheres.ToArray(), " AND ")
      End If


      ' strOrderBy goes into the SQL text as given, so it must be a valid ORDER BY list such as
      ' "[CarPlate] DESC".
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      ' No transaction is attached here. If the connection has a pending local transaction,
      ' SqlCommand refuses to execute, so use a transaction overload in that case.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' A SqlParameter can belong to only one command's collection at a time. The same parameter
        ' objects therefore cannot be passed to a second call; build new ones.
        scCommand.Parameters.AddRange(aspParams)
        ' Use base class to help avoid SQL Injection problems.

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          ' Rows are added to the "Vehicle" table of the data set and existing rows are kept. If
          ' that table has a primary key, matching rows are refreshed rather than duplicated.
          sdaDataAdapter.Fill(dsDataSet, "Vehicle")
        End Using ' sdaDataAdapter
      End Using ' scCommand
    Catch eExcp As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown unchanged so they are not reported as data errors.
      Throw
    Catch eExcp As Exception
      ' Any other failure, including the 15 second timeout, is wrapped with the original exception
      ' kept as the inner exception.
      Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region

#Region " Fill Methods "

#Region " Select By Primary Key "


  ''' <summary>
  ''' Select rows from data table [Vehicle].
  ''' </summary>
  ''' <param name="dsDataSet">Data set to fill with data.</param>
  ''' <param name="scConnection">An <b>open</b> and initialised <see cref="SqlConnection">SqlConnection</see>.</param>
  ''' <param name="intVehicleID">[VehicleID] value of rows to select.</param>
  ''' <remarks>[VehicleInactive] should be passed as an integer.</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal intVehicleID As Integer)

    Try

      Dim strSQL As String
      strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]" & _
                   " WHERE [VehicleID] = @VehicleID"

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' The ID is bound as a typed parameter. An ID with no matching row adds no rows and raises
        ' no error.
        scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
        ' Use base class to help avoid SQL Injection problems.

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again, but the
          ' documented contract is an open connection.
          sdaDataAdapter.Fill(dsDataSet, "Vehicle")
        End Using ' sdaDataAdapter
      End Using ' scCommand
    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region

#Region " FillSort "

    ''' <summary>
    ''' This works like the ID Fill, with the rows ordered by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal intVehicleID As Integer)

        Try

            Dim strSQL As String
            ' strOrderBy is appended to the SQL text as is and must be a valid ORDER BY list.
            strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]" & _
                         " WHERE [VehicleID] = @VehicleID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
                ' Use base class to help avoid SQL Injection problems.

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Vehicle")
                End Using ' sdaDataAdapter
            End Using ' scCommand
        Catch eExcp As System.Threading.ThreadAbortException
            Throw
        Catch eExcp As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
        End Try

    End Sub

#End Region

#Region " Fill All Method "

  ''' <summary>
  ''' Select ALL rows from data table [Vehicle].
  ''' </summary>
  ''' <param name="dsDataSet">Data set to fill with data.</param>
  ''' <param name="scConnection">An <b>open</b> and initialised <see cref="SqlConnection">SqlConnection</see>.</param>
  ''' <param name="stTransaction">Transaction to operate within.</param>
  ''' <remarks>[VehicleInactive] should be passed as an integer.</remarks>
  Friend Shared Sub Fill( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction)

    Try

      Dim strSQL As String

      ' There is no WHERE clause, so the whole [Vehicle] table is loaded.
      strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

      ' stTransaction must belong to scConnection, otherwise the command fails. Nothing here
      ' commits or rolls it back; the caller owns it.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Use base class to help avoid SQL Injection problems.

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, "Vehicle")
        End Using ' sdaDataAdapter
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub


#End Region

    ''' <summary>
    ''' This works like the transactional Fill of all rows, ordered by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction)

        Try

            Dim strSQL As String

            strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Use base class to help avoid SQL Injection problems.

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Vehicle")
                End Using ' sdaDataAdapter
            End Using ' scCommand

        Catch eExcp As System.Threading.ThreadAbortException
            Throw
        Catch eExcp As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
        End Try

    End Sub

#Region " Fill By More Than One Parameter "

  ''' <summary>
  ''' Fill a DataSet with values from DataTable="Vehicle", using WHERE parameters on more than one column
  ''' </summary>
  ''' <param name="dsDataSet"></param>
  ''' <param name="scConnection"></param>
  ''' <param name="stTransaction"></param>
  ''' <param name="aspParams">Array of SqlParameters specifying SQL field names and values to use in WHERE clause</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, _
                         ByVal ParamArray aspParams As SqlParameter())

    Try

      Dim strSQL As String
      strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

      Dim strWheres As New List(Of String)
      ' With no parameters, every row is loaded.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Every parameter is compared with =, including strings, so % and _ are matched literally
        ' here, unlike FillLike.
        strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If strWheres.Count > 0 Then
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(strWheres.ToArray(), " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' The parameter objects join this command's collection and cannot be reused in another
        ' call.
        scCommand.Parameters.AddRange(aspParams)
        ' Use base class to help avoid SQL Injection problems.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, "Vehicle")
        End Using ' sdaDataAdapter
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

  ''' <summary>
  ''' Fill a DataSet with values from DataTable="Vehicle", using WHERE parameters on more than one column, ordered by a column
  ''' </summary>
  ''' <param name="dsDataSet"></param>
  ''' <param name="strOrderBy">Column to order by.</param>
  ''' <param name="scConnection"></param>
  ''' <param name="stTransaction"></param>
  ''' <param name="aspParams">Array of SqlParameters specifying SQL field names and values to use in WHERE clause</param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal ParamArray aspParams As SqlParameter())

    Try

      Dim strSQL As String
      strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

      Dim strWheres As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If strWheres.Count > 0 Then
        strSQL &= " WHERE " & VB.Join(strWheres.ToArray(), " AND ")
      End If

      ' The ORDER BY is appended after the WHERE clause, as SQL requires.
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        ' Use base class to help avoid SQL Injection problems.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, "Vehicle")
        End Using ' sdaDataAdapter
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub


#End Region

#Region " Fill LIKE   "

  ''' <summary>
  ''' Fill a DataSet with values from DataTable="Vehicle", using WHERE parameters with LIKE
  ''' </summary>
  ''' <param name="dsDataSet"></param>
  ''' <param name="scConnection"></param>
  ''' <param name="stTransaction"></param>
  ''' <param name="aspParams">Array of SqlParameters specifying SQL field names and values to use in WHERE clause</param>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                             ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal ParamArray aspParams As SqlParameter())

    Try

      Dim strSQL As String
      strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

      Dim strWheres As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Strings use LIKE with wildcards and other types use =, the same rule as FillLikeSort.
        If TypeOf (spParam.Value) Is String Then
          strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      If strWheres.Count > 0 Then
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(strWheres.ToArray(), " AND ")
      End If


      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' The parameter objects join this command's collection and cannot be reused in another
        ' call.
        scCommand.Parameters.AddRange(aspParams)
        ' Use base class to help avoid SQL Injection problems.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, "Vehicle")
        End Using ' sdaDataAdapter
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub


#End Region

#Region " Fill LIKE SORT  "
  ''' <summary>
  ''' Fill a DataSet with values from DataTable="Vehicle", using WHERE parameters with LIKE
  ''' </summary>
  ''' <param name="dsDataSet"></param>
  ''' <param name="scConnection"></param>
  ''' <param name="stTransaction"></param>
  ''' <param name="aspParams">Array of SqlParameters specifying SQL field names and values to use in WHERE clause</param>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                         ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, _
                         ByVal ParamArray aspParams As SqlParameter())
    Try

      Dim strSQL As String
      strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

      Dim strWheres As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Strings use LIKE with wildcards and other types use =, then the rows are sorted by
        ' strOrderBy.
        If TypeOf (spParam.Value) Is String Then
          strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      If strWheres.Count > 0 Then
        strSQL &= " WHERE " & VB.Join(strWheres.ToArray(), " AND ")
      End If

      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        ' Use base class to help avoid SQL Injection problems.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, "Vehicle")
        End Using ' sdaDataAdapter
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region

#Region " Fill By Primary Key "


  ''' <summary>
  ''' Select rows from data table [Vehicle].
  ''' </summary>
  ''' <param name="dsDataSet">Data set to fill with data.</param>
  ''' <param name="scConnection">An <b>open</b> and initialised <see cref="SqlConnection">SqlConnection</see>.</param>
  ''' <param name="stTransaction">Transaction to operate within.</param>
  ''' <param name="intVehicleID">[VehicleID] value of rows to select.</param>
  ''' <remarks>[VehicleInactive] should be passed as an integer.</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, _
                         ByVal intVehicleID As Integer)

    Try

      Dim strSQL As String
      strSQL = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]" & _
                   " WHERE [VehicleID] = @VehicleID"

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' The ID Fill inside the caller's transaction, so it can read rows that transaction has
        ' not yet committed.
        scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
        ' Use base class to help avoid SQL Injection problems.

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, "Vehicle")
        End Using ' sdaDataAdapter
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Fill: Error retrieving data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region


#End Region

#Region " Delete "

#Region " Delete By Primary Key "


  ''' <summary>
  ''' Delete row(s) from the data table [Vehicle].
  ''' </summary>
  ''' <param name="intVehicleID">[VehicleID] value of rows to delete.</param>
  Friend Overloads Shared Sub Delete(ByVal intVehicleID As Integer)

    Try

      Dim strSQL As String = "DELETE FROM [Vehicle] WHERE [VehicleID] = @VehicleID"

      ' This overload opens its own connection from Connection.RalbetoConnectionString, so it cannot
      ' take part in a caller's transaction. The delete takes effect on its own.
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          ' Deleting an ID that does not exist affects zero rows and raises no error.
          scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
          ' Use base class to help avoid SQL Injection problems.
          scCommand.ExecuteNonQuery()
        End Using ' scCommand
        scConnection.Close()
      End Using ' scConnection

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Delete: Error deleting data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region

#Region " Delete By More Than One Parameter "

  ''' <summary>
  ''' Delete row(s) from the data table [Vehicle].
  ''' </summary>
  ''' <param name="aspParams">Array of SqlParameters specifying SQL field names and values to use in WHERE clause</param>
  Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

    Try

      Dim strSQL As String
      Dim strWheres As New List(Of String)
      strSQL = "DELETE FROM [Vehicle]"

      ' The connection is opened before the names are checked. If a name is rejected, the Using
      ' block still closes the connection.
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' With no parameters the DELETE has no WHERE clause and removes every row in [Vehicle].
        For Each spParam As SqlParameter In aspParams
          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If
          ' Every parameter is compared with =, so strings are matched exactly.
          strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next
        If strWheres.Count > 0 Then
          strSQL &= " WHERE " & VB.Join(strWheres.ToArray(), " AND ")
        End If

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          ' Use base class to help avoid SQL Injection problems.
          scCommand.ExecuteNonQuery()
        End Using ' scCommand

        scConnection.Close()
      End Using ' scConnection

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Delete: Error deleting data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region

#Region " Delete By Primary Key "

  ''' <summary>
  ''' Delete row(s) from the data table [Vehicle].
  ''' </summary>
  ''' <param name="scConnection">An <b>open</b> and initialised <see cref="SqlConnection">SqlConnection</see>.</param>
  ''' <param name="intVehicleID">[VehicleID] value of rows to delete.</param>
  Friend Overloads Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal intVehicleID As Integer)

    Try

      Dim strSQL As String = "DELETE FROM [Vehicle] WHERE [VehicleID] = @VehicleID"

      ' scConnection must already be open, because ExecuteNonQuery does not open it the way the
      ' adapter's Fill does. No transaction is attached.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
        ' Use base class to help avoid SQL Injection problems.
        scCommand.ExecuteNonQuery()
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Delete: Error deleting data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region

#Region " Delete By More Than One Parameter "

  ''' <summary>
  ''' Delete row(s) from the data table [Vehicle].
  ''' </summary>
  ''' <param name="scConnection">An <b>open</b> and initialised <see cref="SqlConnection">SqlConnection</see>.</param>
  ''' <param name="aspParams">Array of SqlParameters specifying SQL field names and values to use in WHERE clause</param>
  Friend Overloads Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())

    Try

      Dim strSQL As String
      strSQL = "DELETE FROM [Vehicle]"

      Dim strWheres As New List(Of String)
      ' With no parameters every row in [Vehicle] is deleted.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If strWheres.Count > 0 Then
        strSQL &= " WHERE " & VB.Join(strWheres.ToArray(), " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        ' Use base class to help avoid SQL Injection problems.
        scCommand.ExecuteNonQuery()
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Delete: Error deleting data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region

#Region " Delete By Primary Key "


  ''' <summary>
  ''' Delete row(s) from the data table [Vehicle].
  ''' </summary>
  ''' <param name="scConnection">An <b>open</b> and initialised <see cref="SqlConnection">SqlConnection</see>.</param>
  ''' <param name="stTransaction">Transaction to operate within.</param>
  ''' <param name="intVehicleID">[VehicleID] value of rows to delete.</param>
  Friend Overloads Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intVehicleID As Integer)

    Try

      Dim strSQL As String = "DELETE FROM [Vehicle] WHERE [VehicleID] = @VehicleID"

      ' stTransaction must belong to scConnection. The delete becomes permanent only when the
      ' caller commits.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
        ' Use base class to help avoid SQL Injection problems.
        scCommand.ExecuteNonQuery()
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Delete: Error deleting data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region

#Region " Delete By More Than One Parameter "

  ''' <summary>
  ''' Delete row(s) from the data table [Vehicle].
  ''' </summary>
  ''' <param name="scConnection">An <b>open</b> and initialised <see cref="SqlConnection">SqlConnection</see>.</param>
  ''' <param name="stTransaction">Transaction to operate within.</param>
  ''' <param name="aspParams">Array of SqlParameters specifying SQL field names and values to use in WHERE clause</param>
  Friend Overloads Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter())

    Try

      Dim strSQL As String
      strSQL = "DELETE FROM [Vehicle]"

      Dim strWheres As New List(Of String)
      ' With no parameters every row in [Vehicle] is deleted within the transaction.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If strWheres.Count > 0 Then
        strSQL &= " WHERE " & VB.Join(strWheres.ToArray(), " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        ' Use base class to help avoid SQL Injection problems.
        scCommand.ExecuteNonQuery()
      End Using ' scCommand

    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.Delete: Error deleting data from table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Sub

#End Region

#End Region

#Region " Lookup Methods "

#Region " Lookup DataRow From DataTable "


  ''' <summary>
  ''' Returns a [Vehicle] row from a DataTable corresponding to the supplied column values.
  ''' </summary>
  ''' <param name="dtTable">DataTable to lookup row.</param>
  ''' <param name="aspParams">Columns and values to lookup.</param>
  ''' <returns>First row corresponding to the supplied column values if found, otherwise Nothing.</returns>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtVehicle, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrVehicle

    ' This builds a DataTable.Select filter expression, not SQL. The values are written into the
    ' expression text rather than bound.
    Dim strWheres As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Strings are tested before IsNumeric because IsNumeric("42") is True. This order keeps
        ' numeric-looking strings quoted as text.
        If TypeOf spParam.Value Is String Then
          ' Single quotes are doubled so the expression stays valid: O'Neil becomes 'O''Neil'.
          ' Substring(1) drops only the leading '@'.
          strWheres.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          strWheres.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is Date Then
          ' Invariant date formatting keeps the #...# literal parsed the same whatever the current
          ' culture is.
          strWheres.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' The invariant number format keeps '.' as the decimal separator, so 2.5 is written as
          ' 2.5 and not 2,5.
          strWheres.Add([String].Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is System.Guid Then
          ' A Guid is quoted as its string form.
          strWheres.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          ' A DBNull value reaches this branch and is rejected. A Nothing value fails on GetType
          ' and is wrapped by the outer handler, so null columns cannot be looked up this way.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' The cast succeeds only when the runtime type of the array Select returns is
      ' clsRalbetoDrVehicle(). Otherwise it throws InvalidCastException, which is wrapped below.
      Dim drarFind() As clsRalbetoDrVehicle = DirectCast(dtTable.Select(String.Join(" AND ", strWheres.ToArray())), clsRalbetoDrVehicle())
      If drarFind Is Nothing OrElse drarFind.Length = 0 Then
        Return Nothing
      Else
        ' When several rows match, only the first in Select order is returned.
        Return drarFind(0)
      End If
    Catch eExcp As System.Threading.ThreadAbortException
      Throw
    Catch eExcp As Exception
      Throw New ApplicationException("clsRalbetoDbVehicle.LookupDataRowFromTable: Error filtering data in table ""Vehicle"": " & eExcp.Message, eExcp)
    End Try

  End Function


#End Region '" Lookup DataRow From DataTable "

#End Region '" Lookup Methods "

#End Region '" Table Specific Code "

End Class
