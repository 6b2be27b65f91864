Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDelivery

#Region " Select Methods "

  ''' <summary>
  ''' These are the columns CheckedOrderBy accepts, the same five every query here selects. A column
  ''' added to the SELECT lists cannot be sorted on until it is also listed here.
  ''' </summary>
  Private Shared ReadOnly mastrSortColumns() As String = {"DeliveryID", "VehicleID", "EmployeeID", "DeliveryDate", "DeliveryInactive"}

  ''' <summary>
  ''' Checks a caller-supplied sort string before it is appended to the SQL text, because ORDER BY
  ''' cannot be passed as a parameter. Each comma-separated term must be a column from
  ''' mastrSortColumns, optionally bracketed and optionally qualified by Delivery, followed by
  ''' nothing, ASC or DESC. For example "Delivery.[VehicleID] DESC, DeliveryDate" passes, while
  ''' "VehicleID + 1", "dbo.Delivery.VehicleID" or "VehicleID DESC NULLS" throw. One failing term
  ''' rejects the whole string.
  ''' </summary>
  Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
    ' An empty string fails below as well, because splitting it yields one term with no words. A
    ' trailing comma, as in "VehicleID,", fails the same way.
    If strOrderBy Is Nothing Then Throw New ApplicationException("Sort string missing.")
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Splitting on space, tab, CR and LF with empty entries removed lets a term carry extra
      ' whitespace or line breaks. Any other character stays inside a word and then fails the
      ' column match.
      Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid sort string: " & strOrderBy)
      Dim astrParts() As String = astrWords(0).Split("."c)
      ' Only a one-part qualifier is allowed, and it must be Delivery. TrimStart and TrimEnd strip
      ' every leading and trailing bracket, so "[Delivery]" and "Delivery" count as equal here.
      If astrParts.Length > 2 OrElse (astrParts.Length = 2 AndAlso Not String.Equals(astrParts(0).TrimStart("["c).TrimEnd("]"c), "Delivery", StringComparison.OrdinalIgnoreCase)) Then
        Throw New ApplicationException("Invalid sort string: " & strOrderBy)
      End If
      Dim strColumn As String = astrParts(astrParts.Length - 1)
      ' Exactly one bracket pair is removed, and only when something lies between them. So "[]"
      ' and a half-bracketed name like "[VehicleID" reach the whitelist unchanged and are
      ' rejected.
      If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
      ' The match ignores case, so "vehicleid" passes, and the caller's spelling, not the
      ' whitelist entry, goes into the query.
      If Not Array.Exists(mastrSortColumns, Function(strName As String) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase)) Then
        Throw New ApplicationException("Invalid sort string: " & strOrderBy)
      End If
      ' A second word is accepted only as ASC or DESC in any case. With one word the server's
      ' default ascending order applies.
      If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
        Throw New ApplicationException("Invalid sort string: " & strOrderBy)
      End If
    Next strTerm
    ' The caller's string is returned as given, whitespace included. Nothing is rebuilt from the
    ' whitelist.
    Return strOrderBy
  End Function

  ''' <summary>
  ''' Returns a typed DataTable object with records indicated by the parameters
  ''' </summary>
  ''' <param name="aspParams">An optional list of sql parameters used to indicate which records to return. If no parameters are specified, then all records shall be returned. If more than one parameter is specified then the parameters shall be combined through an <span class="code">AND</span> statement.</param>
  ''' <returns>No value shall be returned if a parameter name is specified that does not exist. If an error occurs in the retrieval or creation of the DataTable then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  ''' <remarks>
  ''' The fields shall be evaluated using the "LIKE" operand, if the parameter value is a string. If the parameter value is not a string,
  ''' then the "=" operand shall be evaluated.
  ''' </remarks>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDelivery

    Try
      Dim strSql As String, alstrParams As New List(Of String)
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each spThis As SqlParameter In aspParams
        ' The column name is taken from the parameter name, so "@VehicleID" becomes "[VehicleID] =
        ' @VehicleID". Trim removes '@' from both ends. A name that is not a column of Delivery
        ' makes SQL Server reject the query, and that arrives as the ApplicationException from the
        ' Catch below. This exception is thrown inside the Try, so it is wrapped again.
        If Not spThis.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        End If
        ' The test is on the runtime type of Value, not on SqlDbType. A String gets LIKE, so '%'
        ' and '_' in it act as wildcards and "AB%" matches every value starting with AB. A number,
        ' a date, a SqlString or DBNull gets "=" instead. "= NULL" matches no row while ANSI_NULLS
        ' is on, which is the SqlClient default.
        If TypeOf (spThis.Value) Is String Then
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
        Else
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
        End If
      Next spThis
      If alstrParams.Count > 0 Then
        ' Conditions are joined with AND in the order passed. For example, "@VehicleID" and
        ' "@EmployeeID" give " WHERE [VehicleID] = @VehicleID AND [EmployeeID] = @EmployeeID".
        ' With no parameters the WHERE is left out and every row is returned.
        strSql = strSql & " WHERE " & Join(alstrParams.ToArray, " AND ")
      End If
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          ' The 15 seconds apply to running this command, not to opening the connection, which the
          ' connection string governs. A timeout raises a SqlException that the Catch wraps.
          scCommand.CommandTimeout = 15
          ' The caller's own SqlParameter objects are added to this command's collection.
          ' SqlClient lets a parameter belong to only one collection, so passing the same objects
          ' to a later call raises an error, which the Catch wraps like any other.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataTableLike = New clsRalbetoDtDelivery
            ' With no matching row Fill leaves the typed table empty, and that empty table is
            ' returned, never Nothing.
            sdaAdapter.Fill(GetDataTableLike)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      ' Every other failure is wrapped here, including the ApplicationExceptions thrown above
      ' inside the Try. The first cause is kept as InnerException and its message is appended.
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataTable object with records indicated by the parameters
  ''' </summary>
  ''' <param name="strOrderBy">A sort string used in an ORDER BY clause.</param>
  ''' <param name="aspParams">An optional list of sql parameters used to indicate which records to return. If no parameters are specified, then all records shall be returned. If more than one parameter is specified then the parameters shall be combined through an <span class="code">AND</span> statement.</param>
  ''' <returns>No value shall be returned if a parameter name is specified that does not exist. If an error occurs in the retrieval or creation of the DataTable then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  ''' <remarks>
  ''' The fields shall be evaluated using the "LIKE" operand, if the parameter value is a string. If the parameter value is not a string,
  ''' then the "=" operand shall be evaluated.
  ''' </remarks>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDelivery

    Try
      Dim strSql As String, alstrParams As New List(Of String)
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each spThis As SqlParameter In aspParams
        If Not spThis.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        End If
        If TypeOf (spThis.Value) Is String Then
          ' Same LIKE or "=" choice as in GetDataTableLike, decided by the runtime type of Value.
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
        Else
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
        End If
      Next spThis
      If alstrParams.Count > 0 Then
        strSql = strSql & " WHERE " & Join(alstrParams.ToArray, " AND ")
      End If
      ' The sort string is checked before the connection is opened, so a bad one throws without a
      ' database round trip. That error is then wrapped by the Catch like a query error.
      strSql = strSql & " ORDER BY " & CheckedOrderBy(strOrderBy)
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataTableLikeSort = New clsRalbetoDtDelivery
            sdaAdapter.Fill(GetDataTableLikeSort)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function


  ''' <summary>
  ''' Returns a typed DataTable object with the single record indicated by the primary key fields
  ''' </summary>
  ''' <param name="intDeliveryID">Key field 'DeliveryID'.</param>
  ''' <returns>No value shall be returned if no record exists for the specified key.<br />A DataTable shall be returned with as many records as found (either 0 or 1).<br />If an error occurs in the retrieval or creation of the DataTable then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetDataTable(ByVal intDeliveryID As Integer) As clsRalbetoDtDelivery

    Try
      Dim strSql As String
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          ' AddWithValue infers an int parameter from the Integer argument. No match gives an
          ' empty table.
          scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataTable = New clsRalbetoDtDelivery
            sdaAdapter.Fill(GetDataTable)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataTable object with the single record indicated by the primary key fields
  ''' </summary>
  ''' <param name="strOrderBy">A sort string used in an ORDER BY clause.</param>
  ''' <param name="intDeliveryID">Key field 'DeliveryID'.</param>
  ''' <returns>No value shall be returned if no record exists for the specified key.<br />A DataTable shall be returned with as many records as found (either 0 or 1).<br />If an error occurs in the retrieval or creation of the DataTable then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intDeliveryID As Integer) As clsRalbetoDtDelivery

    Try
      Dim strSql As String
      ' The WHERE on DeliveryID narrows the rows, but the sort string is still checked and a bad
      ' one throws before the connection opens.
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID ORDER BY " & CheckedOrderBy(strOrderBy)
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataTableSort = New clsRalbetoDtDelivery
            sdaAdapter.Fill(GetDataTableSort)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet object with all fields and records in the Delivery table.
  ''' </summary>
  ''' <returns>No value shall be returned if no record exists.<br />A DataSet shall be returned with as many records as found.<br />If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetDataSet() As clsRalbetoDsDelivery

    Try
      Dim strSql As String
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataSet = New clsRalbetoDsDelivery
            ' Rows go into the data set's table named "Delivery". If the typed set holds no table
            ' of that name, Fill adds a new untyped table instead.
            sdaAdapter.Fill(GetDataSet, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet object with all fields and records in the Delivery table.
  ''' </summary>
  ''' <param name="strOrderBy">A sort string used in an ORDER BY clause.</param>
  ''' <returns>No value shall be returned if no record exists.<br />A DataSet shall be returned with as many records as found.<br />If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsDelivery

    Try
      Dim strSql As String
      ' The whole table is read in the requested order, and a bad sort string throws before the
      ' connection opens.
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] ORDER BY " & CheckedOrderBy(strOrderBy)
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataSetSort = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetDataSetSort, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function


  ''' <summary>
  ''' Returns a typed DataSet object with records indicated by the parameters
  ''' </summary>
  ''' <param name="aspParams">An optional list of sql parameters used to indicate which records to return. If no parameters are specified, then all records shall be returned. If more than one parameter is specified then the parameters shall be combined through an <span class="code">AND</span> statement.</param>
  ''' <returns>No value shall be returned if a parameter name is specified that does not exist. If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDelivery

    Try
      Dim strSql As String, alstrParams As New List(Of String)
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each spThis As SqlParameter In aspParams
        If Not spThis.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        End If
        ' Unlike the Like variants, every condition here uses "=". String values are compared
        ' exactly and '%' is not a wildcard.
        alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
      Next spThis
      If alstrParams.Count > 0 Then
        strSql = strSql & " WHERE " & Join(alstrParams.ToArray, " AND ")
      End If
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataSet = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetDataSet, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet object with records indicated by the parameters
  ''' </summary>
  ''' <param name="strOrderBy">A sort string used in an ORDER BY clause.</param>
  ''' <param name="aspParams">An optional list of sql parameters used to indicate which records to return. If no parameters are specified, then all records shall be returned. If more than one parameter is specified then the parameters shall be combined through an <span class="code">AND</span> statement.</param>
  ''' <returns>No value shall be returned if a parameter name is specified that does not exist. If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDelivery

    Try
      Dim strSql As String, alstrParams As New List(Of String)
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each spThis As SqlParameter In aspParams
        If Not spThis.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        End If
        ' As in GetDataSet, every condition uses "=" whatever the value type.
        alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
      Next spThis
      If alstrParams.Count > 0 Then
        strSql = strSql & " WHERE " & Join(alstrParams.ToArray, " AND ")
      End If
      strSql = strSql & " ORDER BY " & CheckedOrderBy(strOrderBy)
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataSetSort = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetDataSetSort, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function


  ''' <summary>
  ''' Returns a typed DataSet object with records indicated by the parameters
  ''' </summary>
  ''' <param name="aspParams">An optional list of sql parameters used to indicate which records to return. If no parameters are specified, then all records shall be returned. If more than one parameter is specified then the parameters shall be combined through a <span class="code">AND</span> statement.</param>
  ''' <returns>No value shall be returned if a parameter name is specified that does not exist.<br />If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  ''' <remarks>
  ''' The fields shall be evaluated using the "LIKE" operand, if the parameter value is a string. If the parameter value is not a string,
  ''' then the "=" operand shall be evaluated.
  ''' </remarks>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDelivery

    Try
      Dim strSql As String, alstrParams As New List(Of String)
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each spThis As SqlParameter In aspParams
        If Not spThis.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        End If
        ' Same LIKE or "=" choice as in GetDataTableLike, decided by the runtime type of Value.
        If TypeOf (spThis.Value) Is String Then
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
        Else
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
        End If
      Next spThis
      If alstrParams.Count > 0 Then
        strSql = strSql & " WHERE " & Join(alstrParams.ToArray, " AND ")
      End If
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataSetLike = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetDataSetLike, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet object with records indicated by the parameters
  ''' </summary>
  ''' <param name="strOrderBy">A sort string used in an ORDER BY clause.</param>
  ''' <param name="aspParams">An optional list of sql parameters used to indicate which records to return. If no parameters are specified, then all records shall be returned. If more than one parameter is specified then the parameters shall be combined through a <span class="code">AND</span> statement.</param>
  ''' <returns>No value shall be returned if a parameter name is specified that does not exist.<br />If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  ''' <remarks>
  ''' The fields shall be evaluated using the "LIKE" operand, if the parameter value is a string. If the parameter value is not a string,
  ''' then the "=" operand shall be evaluated.
  ''' </remarks>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDelivery

    Try
      Dim strSql As String, alstrParams As New List(Of String)
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each spThis As SqlParameter In aspParams
        If Not spThis.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        End If
        ' Same LIKE or "=" choice as in GetDataTableLike. The ORDER BY is appended after the
        ' WHERE.
        If TypeOf (spThis.Value) Is String Then
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
        Else
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
        End If
      Next spThis
      If alstrParams.Count > 0 Then
        strSql = strSql & " WHERE " & Join(alstrParams.ToArray, " AND ")
      End If
      strSql = strSql & " ORDER BY " & CheckedOrderBy(strOrderBy)
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataSetLikeSort = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetDataSetLikeSort, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet object with the single record indicated by the primary key fields.
  ''' </summary>
  ''' <param name="intDeliveryID">Key field 'DeliveryID'.</param>
  ''' <returns>No value shall be returned if no record exists for the specified key.<br />A DataSet shall be returned with as many records as found (either 0 or 1).<br />If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetDataSet(ByVal intDeliveryID As Integer) As clsRalbetoDsDelivery

    Try
      Dim strSql As String
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataSet = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetDataSet, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet object with the single record indicated by the primary key fields.
  ''' </summary>
  ''' <param name="strOrderBy">A sort string used in an ORDER BY clause.</param>
  ''' <param name="intDeliveryID">Key field 'DeliveryID'.</param>
  ''' <returns>No value shall be returned if no record exists for the specified key.<br />A DataSet shall be returned with as many records as found (either 0 or 1).<br />If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intDeliveryID As Integer) As clsRalbetoDsDelivery

    Try
      Dim strSql As String
      ' The sort string is checked while the SQL is built, before the connection opens, and a bad
      ' one throws.
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID ORDER BY " & CheckedOrderBy(strOrderBy)
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetDataSetSort = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetDataSetSort, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet object with the single record indicated by the primary key fields.
  ''' </summary>
  ''' <param name="intDeliveryID">Key field 'DeliveryID'.</param>
  ''' <returns>No value shall be returned if no record exists for the specified key.<br />A DataSet shall be returned with as many records as found (either 0 or 1).<br />If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetRecord(ByVal intDeliveryID As Integer) As clsRalbetoDsDelivery

    Try
      Dim strSql As String
      ' Same query and result as GetDataSet(intDeliveryID); only the method name in the error
      ' message differs.
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetRecord = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetRecord, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet object with the single record indicated by the parameters.
  ''' </summary>
  ''' <param name="aspParams">An optional list of sql parameters used to indicate which record to return. If no parameters are specified, then all records shall be returned. If more than one parameter is specified then the parameters shall be combined through an <span class="code">AND</span> statement.</param>
  ''' <returns>No value shall be returned if a parameter name is specified that does not exist. If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDelivery

    Try
      Dim strSql As String, alstrParams As New List(Of String)
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each spThis As SqlParameter In aspParams
        If Not spThis.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        End If
        ' Nothing limits the result to one row. Every row matching all conditions is returned, and
        ' with no parameters the whole table.
        alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
      Next spThis
      If alstrParams.Count > 0 Then
        strSql = strSql & " WHERE " & Join(alstrParams.ToArray, " AND ")
      End If
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetRecord = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetRecord, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet object with the single record indicated by the parameters.
  ''' </summary>
  ''' <param name="aspParams">An optional list of sql parameters used to indicate which record to return. If no parameters are specified, then all records shall be returned. If more than one parameter is specified then the parameters shall be combined through an <span class="code">AND</span> statement.</param>
  ''' <returns>No value shall be returned if a parameter name is specified that does not exist. If an error occurs in the retrieval or creation of the DataSet then an <span class="type">ApplicationException</span> shall be thrown.</returns>
  ''' <remarks>
  ''' The fields shall be evaluated using the "LIKE" operand, if the parameter value is a string. If the parameter value is not a string,
  ''' then the "=" operand shall be evaluated.
  ''' </remarks>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDelivery

    Try
      Dim strSql As String, alstrParams As New List(Of String)
      strSql = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"
      For Each spThis As SqlParameter In aspParams
        If Not spThis.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        End If
        ' Same LIKE or "=" choice as in GetDataTableLike. All matching rows are returned, not just
        ' one.
        If TypeOf (spThis.Value) Is String Then
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
        Else
          alstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
        End If
      Next spThis
      If alstrParams.Count > 0 Then
        strSql = strSql & " WHERE " & Join(alstrParams.ToArray, " AND ")
      End If
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            GetRecordLike = New clsRalbetoDsDelivery
            sdaAdapter.Fill(GetRecordLike, "Delivery")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch saeEx As System.Threading.ThreadAbortException
      Throw
    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & exError.Message, exError)
    End Try
  End Function

#End Region

End Class
