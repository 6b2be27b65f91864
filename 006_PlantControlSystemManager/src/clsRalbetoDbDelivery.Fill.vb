Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDelivery

#Region "' --- Fill ---"
  '''
  ''' <summary>
  ''' Fill a DataSet (usually the dsRalbetoDb strongly typed DataSet) from the Delivery table.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="aspParams">An optional collection of SqlParameters to be used in a WHERE condition.</param>
  ''' <remarks>
  ''' if you do not specify any SqlParameters, then ALL records in the database table will be returned in the DataSet.
  ''' </remarks>
  '''
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    ' Each call opens and disposes its own connection, so the read runs outside any transaction
    ' the caller holds. Use the scConnection overloads to join one.
    Try ' to fill dsDataSet
      Dim strSqlString As String
      Dim cmParameter As SqlParameter

      Dim alWhereParts As New Generic.List(Of String)

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      For Each cmParameter In aspParams
        ' The same name is used as the SQL placeholder, which is why the leading "@" is required.
        If Not cmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cmParameter.ParameterName)
        ' The column name is taken from the parameter name, so each name must be "@" plus a
        ' Delivery column. For example, "@VehicleID" becomes "[VehicleID] = @VehicleID". Trim
        ' strips "@" from both ends of the name.
        alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & cmParameter.ParameterName)
      Next cmParameter
      ' With no parameters, no WHERE is added and the whole Delivery table is read.
      If alWhereParts.Count > 0 Then
        ' Conditions are joined with AND, so every parameter narrows the result further.
        strSqlString &= " WHERE " & Join(alWhereParts.ToArray(), " AND ")
      End If

      ' Using disposes the connection even when Fill throws.
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlCommand(strSqlString, cnConnection)
          ' A query running past 15 seconds raises a SqlException, which the catch below wraps.
          cmCommand.CommandTimeout = 15 ' seconds
          ' The caller's SqlParameter objects are attached to this command's collection and stay
          ' attached after it is disposed. Passing the same instances to a later call raises an
          ' error, so build new parameters for every call.
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            ' Rows go into the DataSet table named "Delivery", which is created if absent.
            ' Existing rows are kept. When the table has a primary key, incoming rows with a
            ' matching key overwrite the current values; otherwise they are appended.
            daAdapter.Fill(dsDataSet, "Delivery")
          End Using
        End Using

        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged so an aborted thread is not reported as a data
      ' error.
      Throw
    Catch ex As Exception
      ' Every other failure comes out as an ApplicationException with the original kept as
      ' InnerException. This includes the missing-"@" check, because it is thrown inside this Try.
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub
#End Region

#Region "' --- FillSort ---"
  '''
  ''' <summary>
  ''' Fill a DataSet (usually the dsRalbetoDb strongly typed DataSet) from the Delivery table.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="strOrderBy">The field name(s) to sort on.  This will be used as part of the SQL "ORDER BY" statement.  String values are case sensitive (e.g. "LASTNAME", "LastName", and "lastname" will all return different sorting orders).</param>
  ''' <param name="aspParams">An optional collection of SqlParameters to be used in a WHERE condition.</param>
  ''' <remarks>
  ''' if you do not specify any SqlParameters, then ALL records in the database table will be returned in the DataSet.
  ''' </remarks>
  '''
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try ' to fill dsDataSet
      Dim strSqlString As String
      Dim cmParameter As SqlParameter

      Dim alWhereParts As New Generic.List(Of String)

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      For Each cmParameter In aspParams
        If Not cmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cmParameter.ParameterName)
        alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & cmParameter.ParameterName)
      Next cmParameter
      If alWhereParts.Count > 0 Then
        strSqlString &= " WHERE " & Join(alWhereParts.ToArray(), " AND ")
      End If

      ' strOrderBy is appended as SQL text after the WHERE clause, so it must be a valid ORDER BY
      ' list.
      strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlCommand(strSqlString, cnConnection)
          cmCommand.CommandTimeout = 15 ' seconds
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            daAdapter.Fill(dsDataSet, "Delivery")
          End Using
        End Using

        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub
#End Region

#Region "' --- FillLike ---"
  '''
  ''' <summary>
  ''' Fill a DataSet (usually the dsRalbetoDb strongly typed DataSet) from the Delivery table.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="aspParams">An optional collection of SqlParameters to be used in a WHERE condition.</param>
  ''' <remarks>
  ''' if you do not specify any SqlParameters, then ALL records in the database table will be returned in the DataSet.
  ''' String parameters will be compared with the SQL LIKE comparison operator instead of the equals operator.
  ''' % (percent sign) characters can be used in string parameters as Wildcards.
  ''' </remarks>
  '''
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    ' This method builds the same query as Fill, except that the operator for each parameter
    ' depends on the runtime type of its Value.
    Try ' to fill dsDataSet
      Dim strSqlString As String
      Dim cmParameter As SqlParameter

      Dim alWhereParts As New Generic.List(Of String)

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      For Each cmParameter In aspParams
        If Not cmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cmParameter.ParameterName)
        ' Only values of type String get LIKE, whatever the parameter's SqlDbType. Nothing, DBNull
        ' and every other type take the = branch. Under SQL Server's default ANSI_NULLS setting,
        ' "= NULL" matches no row.
        If TypeOf cmParameter.Value Is String Then
          ' Besides %, SQL Server LIKE also treats _ and [ ] as pattern characters, so "A_1" also
          ' matches "AB1". A string without wildcards behaves like equality. Example: "@VehicleID"
          ' with "TR%" gives "[VehicleID] LIKE @VehicleID" and matches every VehicleID starting
          ' with TR.
          alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & cmParameter.ParameterName)
        Else
          alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & cmParameter.ParameterName)
        End If
      Next cmParameter
      If alWhereParts.Count > 0 Then
        strSqlString &= " WHERE " & Join(alWhereParts.ToArray(), " AND ")
      End If

      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlCommand(strSqlString, cnConnection)
          cmCommand.CommandTimeout = 15 ' seconds
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            daAdapter.Fill(dsDataSet, "Delivery")
          End Using
        End Using

        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub
#End Region

#Region "' --- FillLikeSort ---"
  '''
  ''' <summary>
  ''' Fill a DataSet (usually the dsRalbetoDb strongly typed DataSet) from the Delivery table.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="strOrderBy">The field name(s) to sort on.  This will be used as part of the SQL "ORDER BY" statement.  String values are case sensitive (e.g. "LASTNAME", "LastName", and "lastname" will all return different sorting orders).</param>
  ''' <param name="aspParams">An optional collection of SqlParameters to be used in a WHERE condition.</param>
  ''' <remarks>
  ''' if you do not specify any SqlParameters, then ALL records in the database table will be returned in the DataSet.
  ''' String parameters will be compared with the SQL LIKE comparison operator instead of the equals operator.
  ''' % (percent sign) characters can be used in string parameters as Wildcards.
  ''' </remarks>
  '''
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try ' to fill dsDataSet
      Dim strSqlString As String
      Dim cmParameter As SqlParameter

      Dim alWhereParts As New Generic.List(Of String)

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      For Each cmParameter In aspParams
        If Not cmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cmParameter.ParameterName)
        ' Only String values use LIKE. Nothing, DBNull and other types compare with =, and "=
        ' NULL" matches no row.
        If TypeOf cmParameter.Value Is String Then
          ' %, _ and [ ] in the value act as LIKE wildcards.
          alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & cmParameter.ParameterName)
        Else
          alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & cmParameter.ParameterName)
        End If
      Next cmParameter
      If alWhereParts.Count > 0 Then
        strSqlString &= " WHERE " & Join(alWhereParts.ToArray(), " AND ")
      End If

      ' ORDER BY must come after the WHERE clause built above.
      strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlCommand(strSqlString, cnConnection)
          cmCommand.CommandTimeout = 15 ' seconds
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            daAdapter.Fill(dsDataSet, "Delivery")
          End Using
        End Using

        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub
#End Region

#Region "' --- Fill By DeliveryID ---"
  '''
  ''' <summary>
  ''' Fill a DataSet (usually the dsRalbetoDb strongly typed DataSet) from the Delivery table.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="intDeliveryID">Select the record with this DeliveryID.</param>
  '''
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal intDeliveryID As Integer)
    Try ' to fill dsDataSet
      Dim strSqlString As String

      ' The filter is fixed to DeliveryID. An ID with no matching row adds nothing to the DataSet
      ' and raises no error.
      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery] " _
                   & "WHERE [DeliveryID] = @DeliveryID"

      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlCommand(strSqlString, cnConnection)
          cmCommand.CommandTimeout = 15 ' seconds
          ' AddWithValue infers SqlDbType.Int from the Integer argument, so no name or type
          ' checking is needed here.
          cmCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            daAdapter.Fill(dsDataSet, "Delivery")
          End Using
        End Using

        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub
#End Region

#Region "' --- FillSort By DeliveryID ---"
  '''
  ''' <summary>
  ''' Fill a DataSet (usually the dsRalbetoDb strongly typed DataSet) from the Delivery table.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="strOrderBy">The field name(s) to sort on.  This will be used as part of the SQL "ORDER BY" statement.  String values are case sensitive (e.g. "LASTNAME", "LastName", and "lastname" will all return different sorting orders).</param>
  ''' <param name="intDeliveryID">Select the record with this DeliveryID.</param>
  '''
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal intDeliveryID As Integer)
    Try ' to fill dsDataSet
      Dim strSqlString As String

      ' strOrderBy follows the fixed WHERE clause and must still be a valid ORDER BY list, even
      ' though only rows for one DeliveryID are selected.
      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery] " _
                   & "WHERE [DeliveryID] = @DeliveryID " _
                   & "ORDER BY " & OrderByTerm(strOrderBy)

      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlCommand(strSqlString, cnConnection)
          cmCommand.CommandTimeout = 15 ' seconds
          cmCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            daAdapter.Fill(dsDataSet, "Delivery")
          End Using
        End Using

        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub
#End Region

#Region "' --- Fill Overload Methods that accept SqlConnection object ---"
  '''
  ''' <summary>
  ''' This overload of the Fill method allows you to pass in an external SqlConnection object
  ''' so that the data in the DataSet can be part of a transaction with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  '''
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection)
    Try ' to fill dsDataSet
      Dim strSqlString As String

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      ' The caller owns scConnection, and it is never closed or disposed here. SqlDataAdapter.Fill
      ' opens a closed connection and closes it again afterwards, but leaves an already open one
      ' open. This command carries no transaction, so it fails on a connection with a pending
      ' local transaction; use the overloads that take stTransaction for that case.
      Using cmCommand As New SqlCommand(strSqlString, scConnection)
        cmCommand.CommandTimeout = 15 ' seconds

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  '''
  ''' <summary>
  ''' This overload of the FillSort method allows you to pass in an external SqlConnection object
  ''' so that the data in the DataSet can be part of a transaction with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="strOrderBy">The field name(s) to sort on.  This will be used as part of the SQL "ORDER BY" statement.  String values are case sensitive (e.g. "LASTNAME", "LastName", and "lastname" will all return different sorting orders).</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  '''
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection)
    Try ' to fill dsDataSet
      Dim strSqlString As String

      ' Without a WHERE clause, ORDER BY follows FROM directly, and the whole table is read in
      ' that order.
      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery] " _
                   & "ORDER BY " & OrderByTerm(strOrderBy)

      Using cmCommand As New SqlCommand(strSqlString, scConnection)
        cmCommand.CommandTimeout = 15 ' seconds

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  '''
  ''' <summary>
  ''' This overload of the Fill method allows you to pass in an external SqlConnection object
  ''' so that the data in the DataSet can be part of a transaction with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  ''' <param name="aspParams">An optional collection of SqlParameters to be used in a WHERE condition.</param>
  ''' <remarks>
  ''' if you do not specify any SqlParameters, then ALL records in the database table will be returned in the DataSet.
  ''' </remarks>
  '''
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal ParamArray aspParams() As SqlParameter)
    ' A call with no parameters resolves to Fill(dsDataSet, scConnection) instead, which builds
    ' the same full-table query.
    Try ' to fill dsDataSet
      Dim strSqlString As String
      Dim cmParameter As SqlParameter

      Dim alWhereParts As New Generic.List(Of String)

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      For Each cmParameter In aspParams
        ' Each name must be "@" plus a Delivery column, as in the standalone Fill.
        If Not cmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cmParameter.ParameterName)
        alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & cmParameter.ParameterName)
      Next cmParameter
      If alWhereParts.Count > 0 Then
        strSqlString &= " WHERE " & Join(alWhereParts.ToArray(), " AND ")
      End If

      ' scConnection stays owned by the caller. It must not carry a pending local transaction,
      ' because this command has none.
      Using cmCommand As New SqlCommand(strSqlString, scConnection)
        cmCommand.CommandTimeout = 15 ' seconds
        ' These parameter objects become attached to this command and cannot be passed again to
        ' another call.
        cmCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  '''
  ''' <summary>
  ''' This overload of the FillSort method allows you to pass in an external SqlConnection object
  ''' so that the data in the DataSet can be part of a transaction with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="strOrderBy">The field name(s) to sort on.  This will be used as part of the SQL "ORDER BY" statement.  String values are case sensitive (e.g. "LASTNAME", "LastName", and "lastname" will all return different sorting orders).</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  ''' <param name="aspParams">An optional collection of SqlParameters to be used in a WHERE condition.</param>
  ''' <remarks>
  ''' if you do not specify any SqlParameters, then ALL records in the database table will be returned in the DataSet.
  ''' </remarks>
  '''
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal ParamArray aspParams() As SqlParameter)
    Try ' to fill dsDataSet
      Dim strSqlString As String
      Dim cmParameter As SqlParameter

      Dim alWhereParts As New Generic.List(Of String)

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      For Each cmParameter In aspParams
        If Not cmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cmParameter.ParameterName)
        alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & cmParameter.ParameterName)
      Next cmParameter
      If alWhereParts.Count > 0 Then
        strSqlString &= " WHERE " & Join(alWhereParts.ToArray(), " AND ")
      End If

      ' ORDER BY must follow the WHERE clause, and strOrderBy is inserted as SQL text.
      strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmCommand As New SqlCommand(strSqlString, scConnection)
        cmCommand.CommandTimeout = 15 ' seconds
        cmCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  '''
  ''' <summary>
  ''' This overload of the FillLike method allows you to pass in an external SqlConnection object
  ''' so that the data in the DataSet can be part of a transaction with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  ''' <param name="aspParams">An optional collection of SqlParameters to be used in a WHERE condition.</param>
  ''' <remarks>
  ''' if you do not specify any SqlParameters, then ALL records in the database table will be returned in the DataSet.
  ''' String parameters will be compared with the SQL LIKE comparison operator instead of the equals operator.
  ''' % (percent sign) characters can be used in string parameters as Wildcards.
  ''' </remarks>
  '''
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                             ByVal scConnection As SqlConnection, _
                             ByVal ParamArray aspParams() As SqlParameter)
    Try ' to fill dsDataSet
      Dim strSqlString As String
      Dim cmParameter As SqlParameter

      Dim alWhereParts As New Generic.List(Of String)

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      For Each cmParameter In aspParams
        If Not cmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cmParameter.ParameterName)
        ' Only String values use LIKE, with %, _ and [ ] as wildcards. All other values, including
        ' DBNull, use =.
        If TypeOf cmParameter.Value Is String Then
          alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & cmParameter.ParameterName)
        Else
          alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & cmParameter.ParameterName)
        End If
      Next cmParameter
      If alWhereParts.Count > 0 Then
        strSqlString &= " WHERE " & Join(alWhereParts.ToArray(), " AND ")
      End If

      ' The caller's connection is used without a transaction and is left in the state Fill found
      ' it.
      Using cmCommand As New SqlCommand(strSqlString, scConnection)
        cmCommand.CommandTimeout = 15 ' seconds
        cmCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  '''
  ''' <summary>
  ''' This overload of the FillLikeSort method allows you to pass in an external SqlConnection object
  ''' so that the data in the DataSet can be part of a transaction with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="strOrderBy">The field name(s) to sort on.  This will be used as part of the SQL "ORDER BY" statement.  String values are case sensitive (e.g. "LASTNAME", "LastName", and "lastname" will all return different sorting orders).</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  ''' <param name="aspParams">An optional collection of SqlParameters to be used in a WHERE condition.</param>
  ''' <remarks>
  ''' if you do not specify any SqlParameters, then ALL records in the database table will be returned in the DataSet.
  ''' String parameters will be compared with the SQL LIKE comparison operator instead of the equals operator.
  ''' % (percent sign) characters can be used in string parameters as Wildcards.
  ''' </remarks>
  '''
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                 ByVal strOrderBy As String, _
                                 ByVal scConnection As SqlConnection, _
                                 ByVal ParamArray aspParams() As SqlParameter)
    Try ' to fill dsDataSet
      Dim strSqlString As String
      Dim cmParameter As SqlParameter

      Dim alWhereParts As New Generic.List(Of String)

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      For Each cmParameter In aspParams
        If Not cmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cmParameter.ParameterName)
        If TypeOf cmParameter.Value Is String Then
          alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & cmParameter.ParameterName)
        Else
          alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & cmParameter.ParameterName)
        End If
      Next cmParameter
      If alWhereParts.Count > 0 Then
        strSqlString &= " WHERE " & Join(alWhereParts.ToArray(), " AND ")
      End If

      ' strOrderBy must be a valid ORDER BY list, inserted after the LIKE and = conditions.
      strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmCommand As New SqlCommand(strSqlString, scConnection)
        cmCommand.CommandTimeout = 15 ' seconds
        cmCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub
#End Region

#Region "' --- Fill Overload Methods By DeliveryID that accept SqlConnection object ---"
  '''
  ''' <summary>
  ''' This overload of the Fill method allows you to pass in an external SqlConnection object
  ''' so that the data in the DataSet can be part of a transaction with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  ''' <param name="intDeliveryID">Select the record with this DeliveryID.</param>
  '''
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal intDeliveryID As Integer)
    Try ' to fill dsDataSet
      Dim strSqlString As String

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery] " _
                   & "WHERE [DeliveryID] = @DeliveryID"

      ' scConnection is neither closed nor disposed here. Fill opens it only if it is closed and
      ' closes it again afterwards.
      Using cmCommand As New SqlCommand(strSqlString, scConnection)
        cmCommand.CommandTimeout = 15 ' seconds
        cmCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  '''
  ''' <summary>
  ''' This overload of the FillSort method allows you to pass in an external SqlConnection object
  ''' so that the data in the DataSet can be part of a transaction with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="strOrderBy">The field name(s) to sort on.  This will be used as part of the SQL "ORDER BY" statement.  String values are case sensitive (e.g. "LASTNAME", "LastName", and "lastname" will all return different sorting orders).</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  ''' <param name="intDeliveryID">Select the record with this DeliveryID.</param>
  '''
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal intDeliveryID As Integer)
    Try ' to fill dsDataSet
      Dim strSqlString As String

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery] " _
                   & "WHERE [DeliveryID] = @DeliveryID " _
                   & "ORDER BY " & OrderByTerm(strOrderBy)

      ' strOrderBy is placed after the fixed DeliveryID filter on the caller's connection.
      Using cmCommand As New SqlCommand(strSqlString, scConnection)
        cmCommand.CommandTimeout = 15 ' seconds
        cmCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub
#End Region

#Region "' --- Fill Overload Methods that accept SqlConnection and SqlTranasction objects ---"
  '''
  ''' <summary>
  ''' This overload of the Fill method allows you to pass in external SqlConnection and
  ''' SqlTransaction objects so that the data in the DataSet can be part of a transaction
  ''' with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  ''' <param name="stTransaction">SqlTransaction object this is being used in a transaction.</param>
  '''
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction)
    Try ' to fill dsDataSet
      Dim strSqlString As String

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      ' stTransaction must be the active transaction on scConnection. SqlCommand rejects a
      ' transaction from another connection, or one already committed or rolled back. The rows
      ' read here include the transaction's own uncommitted changes.
      Using cmCommand As New SqlCommand(strSqlString, scConnection, stTransaction)
        cmCommand.CommandTimeout = 15 ' seconds

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  '''
  ''' <summary>
  ''' This overload of the FillSort method allows you to pass in external SqlConnection and
  ''' SqlTransaction objects so that the data in the DataSet can be part of a transaction
  ''' with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="strOrderBy">The field name(s) to sort on.  This will be used as part of the SQL "ORDER BY" statement.  String values are case sensitive (e.g. "LASTNAME", "LastName", and "lastname" will all return different sorting orders).</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  ''' <param name="stTransaction">SqlTransaction object this is being used in a transaction.</param>
  '''
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction)
    Try ' to fill dsDataSet
      Dim strSqlString As String

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery] " _
                   & "ORDER BY " & OrderByTerm(strOrderBy)

      ' strOrderBy must be a valid ORDER BY list. The command runs inside stTransaction on
      ' scConnection.
      Using cmCommand As New SqlCommand(strSqlString, scConnection, stTransaction)
        cmCommand.CommandTimeout = 15 ' seconds

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

  '''
  ''' <summary>
  ''' This overload of the Fill method allows you to pass in external SqlConnection and
  ''' SqlTransaction objects so that the data in the DataSet can be part of a transaction
  ''' with other data.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to be filled.</param>
  ''' <param name="scConnection">SqlConnection to be used to fill the DataSet with data from the database table.</param>
  ''' <param name="stTransaction">SqlTransaction object this is being used in a transaction.</param>
  ''' <param name="aspParams">An optional collection of SqlParameters to be used in a WHERE condition.</param>
  ''' <remarks>
  ''' if you do not specify any SqlParameters, then ALL records in the database table will be returned in the DataSet.
  ''' </remarks>
  '''
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, _
                         ByVal ParamArray aspParams() As SqlParameter)
    Try ' to fill dsDataSet
      Dim strSqlString As String
      Dim cmParameter As SqlParameter

      Dim alWhereParts As New Generic.List(Of String)

      strSqlString = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] " _
                   & "FROM [Delivery]"

      For Each cmParameter In aspParams
        ' Each name must be "@" plus a Delivery column, because the column is read from the name.
        If Not cmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cmParameter.ParameterName)
        alWhereParts.Add("[" & cmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & cmParameter.ParameterName)
      Next cmParameter
      If alWhereParts.Count > 0 Then
        strSqlString &= " WHERE " & Join(alWhereParts.ToArray(), " AND ")
      End If

      ' The query and its parameters run inside stTransaction. The parameter objects become
      ' attached to this command, so build new ones for every call.
      Using cmCommand As New SqlCommand(strSqlString, scConnection, stTransaction)
        cmCommand.CommandTimeout = 15 ' seconds
        cmCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmCommand)
          daAdapter.Fill(dsDataSet, "Delivery")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

End Class
