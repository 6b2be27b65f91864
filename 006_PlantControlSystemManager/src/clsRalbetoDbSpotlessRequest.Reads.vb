Option Strict On
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

#Region " Get Data Methods "
  ''' <summary>
  ''' Filters by the given parameters, using LIKE for String values and = for all others, sorts by
  ''' strOrderBy and returns the rows in a new typed DataTable. With no parameters it returns the
  ''' whole table in the requested order.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessRequest
	Try
		' strOrderBy is pasted into the SQL text, so it is checked first. Only column names,
		' each with an optional ASC or DESC, pass. For example, "[RequestDate] DESC,
		' [ShipToName]" is accepted, while anything containing a quote, semicolon, hyphen or
		' parenthesis throws. The throw is inside Try, so callers see it wrapped by the catch
		' below.
		If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

		Dim strSql As String
		Dim aspParam As SqlParameter

		' Collects one condition per parameter. They are joined with AND, so a row is returned
		' only when every condition holds.
		Dim aTmp As New List(Of String)
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
		' Passing Nothing explicitly instead of an array makes this loop throw
		' NullReferenceException, which the catch below wraps.
		For Each aspParam In aspParams
		' The column name is taken from the parameter name, so each name must be "@" followed by
		' an exact column name. Trim strips "@" from both ends: "@ShipToCity" gives
		' "[ShipToCity]", while the parameter itself is still referenced by its full name.
		If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
		' The branch depends on the runtime type of Value. A String such as "North%" for
		' @ShipToCity gives "[ShipToCity] LIKE @ShipToCity", so % and _ in the value act as
		' wildcards. A Guid, number, date or DBNull.Value gives an equality test.
		If TypeOf (aspParam.Value) Is String Then
		  aTmp.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
		Else
		  aTmp.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
		End If
		Next aspParam

		' An empty parameter array adds no WHERE, so every row is read. Two parameters give, for
		' example, " WHERE [ShipToCity] LIKE @ShipToCity AND [CompanyCode] = @CompanyCode".
		If aTmp.Count > 0 Then strSql &= " WHERE " & Join(aTmp.ToArray, " AND ")

		' The ORDER BY text is whatever OrderByTerm returns for the validated string. It is
		' appended after the WHERE clause, because SQL requires that order.
		strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

		' Each call opens and disposes its own connection, so no connection or transaction is
		' shared with the other methods.
		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			' Fifteen seconds instead of the SqlCommand default of 30. A slower query fails with a
			' timeout, which the catch below wraps.
			sqlCommand.CommandTimeout = 15
			' The caller's SqlParameter objects are attached to this command as they are. ADO.NET
			' lets a SqlParameter belong to only one SqlParameterCollection, and disposing the
			' command does not detach it. Passing the same instances to a second call therefore
			' throws ArgumentException, so callers need new parameter objects each time.
			sqlCommand.Parameters.AddRange(aspParams)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  ' Assigning to the function name sets the return value. A new table is created on
			  ' each call, so no matches yield an empty table rather than Nothing.
			  GetDataTableLikeSort = New clsRalbetoDtSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataTableLikeSort)
			End Using
		  End Using
		' Closes before the Using block disposes the connection. Dispose would close it as well,
		' and a second close does no harm.
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  ' A ThreadAbortException is rethrown as it is, so it reaches the caller with its own type
	  ' rather than inside an ApplicationException.
	  Throw
	Catch eX As Exception
	  ' Any other error is wrapped with the table name and the original message, including the
	  ' sort-order and parameter-name checks above. The original exception stays available as
	  ' InnerException.
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  Friend Shared Function GetDataTable(ByVal guidSpotlessRequestID As Guid) As clsRalbetoDtSpotlessRequest
	Try

		Dim strSql As String

		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			' AddWithValue infers the SQL type from the Guid, so the key is sent as a
			' uniqueidentifier parameter rather than being pasted into the text.
			sqlCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataTable = New clsRalbetoDtSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataTable)
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  ''' <summary>
  ''' The same key lookup as GetDataTable(Guid), with strOrderBy checked and turned into an ORDER BY
  ''' clause.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidSpotlessRequestID As Guid) As clsRalbetoDtSpotlessRequest
	Try
		' A Nothing sort string skips the pattern check and goes straight to OrderByTerm.
		If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

		Dim strSql As String

		' The ORDER BY follows the fixed WHERE clause in a single literal, because this overload
		' takes no other filters.
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID ORDER BY " & OrderByTerm(strOrderBy)

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			sqlCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataTableSort = New clsRalbetoDtSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataTableSort)
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  ''' <summary>
  ''' Reads the whole table, unfiltered and unsorted, into a new typed DataSet.
  ''' </summary>
  Friend Shared Function GetDataSet() As clsRalbetoDsSpotlessRequest
	Try

		Dim strSql As String
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataSet = New clsRalbetoDsSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataSet, "SpotlessRequest")
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  ''' <summary>
  ''' Reads the whole table into a new typed DataSet, in the order given by strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsSpotlessRequest
	Try
		If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

		Dim strSql As String
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] ORDER BY " & OrderByTerm(strOrderBy)

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataSetSort = New clsRalbetoDsSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataSetSort, "SpotlessRequest")
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  ''' <summary>
  ''' Filters by exact equality on every parameter, whatever its value type, and returns a typed
  ''' DataSet. Unlike GetDataSetLike, a String value here is compared with =, so "North%" matches
  ''' only that literal text.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
	Try

		Dim strSql As String
		Dim aspParam As SqlParameter

		Dim aTmp As New List(Of String)
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
		For Each aspParam In aspParams
		  If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
		  ' Every parameter becomes an equality test: "@CompanyCode" gives "[CompanyCode] =
		  ' @CompanyCode".
		  aTmp.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
		Next aspParam

		If aTmp.Count > 0 Then strSql &= " WHERE " & Join(aTmp.ToArray, " AND ")

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			sqlCommand.Parameters.AddRange(aspParams)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataSet = New clsRalbetoDsSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataSet, "SpotlessRequest")              '						This is the name from the table it came from.
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  ''' <summary>
  ''' The equality filter of GetDataSet(ParamArray), plus a validated sort order.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
	Try
		If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

		Dim strSql As String
		Dim aspParam As SqlParameter

		Dim aTmp As New List(Of String)
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
		For Each aspParam In aspParams
		  If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
		  aTmp.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
		Next aspParam

		If aTmp.Count > 0 Then strSql &= " WHERE " & Join(aTmp.ToArray, " AND ")

		' The sort clause is added only once the WHERE text is complete, so it stays last in the
		' statement.
		strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			' Each call needs its own SqlParameter instances, because a parameter stays attached
			' to this command's collection.
			sqlCommand.Parameters.AddRange(aspParams)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataSetSort = New clsRalbetoDsSpotlessRequest()
              sqlDataAdapter.Fill(GetDataSetSort, "SpotlessRequest")              '						This is the name from the table it came from.
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  ''' <summary>
  ''' Filters with LIKE for String values and = for all others, unsorted, into a typed DataSet. It
  ''' is the DataSet counterpart of GetDataTableLikeSort, without the ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
	Try

		Dim strSql As String
		Dim aspParam As SqlParameter

		Dim aTmp As New List(Of String)
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
		For Each aspParam In aspParams
		If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
		' The same type test as in GetDataTableLikeSort: only a value whose runtime type is String
		' is matched by pattern.
		If TypeOf (aspParam.Value) Is String Then
		  aTmp.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
		Else
		  aTmp.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
		End If
		Next aspParam

		If aTmp.Count > 0 Then strSql &= " WHERE " & Join(aTmp.ToArray, " AND ")

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			sqlCommand.Parameters.AddRange(aspParams)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataSetLike = New clsRalbetoDsSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataSetLike, "SpotlessRequest")              '						This is the name from the table it came from.
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  ''' <summary>
  ''' The LIKE-or-equality filter with a validated sort order, returning a typed DataSet.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
	Try
		If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

		Dim strSql As String
		Dim aspParam As SqlParameter

		Dim aTmp As New List(Of String)
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
		For Each aspParam In aspParams
		If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
		If TypeOf (aspParam.Value) Is String Then
		  aTmp.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
		Else
		  aTmp.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
		End If
		Next aspParam

		If aTmp.Count > 0 Then strSql &= " WHERE " & Join(aTmp.ToArray, " AND ")

		strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			sqlCommand.Parameters.AddRange(aspParams)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataSetLikeSort = New clsRalbetoDsSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataSetLikeSort, "SpotlessRequest")              '						This is the name from the table it came from.
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  Friend Shared Function GetDataSet(ByVal guidSpotlessRequestID As Guid) As clsRalbetoDsSpotlessRequest
	Try

		Dim strSql As String

		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			sqlCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataSet = New clsRalbetoDsSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataSet, "SpotlessRequest")
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  ''' <summary>
  ''' A key lookup into a typed DataSet, with a validated sort order appended.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidSpotlessRequestID As Guid) As clsRalbetoDsSpotlessRequest
	Try
		If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

		Dim strSql As String

		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID ORDER BY " & OrderByTerm(strOrderBy)

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			sqlCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetDataSetSort = New clsRalbetoDsSpotlessRequest()
			  sqlDataAdapter.Fill(GetDataSetSort, "SpotlessRequest")
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function

  Friend Shared Function GetRecord(ByVal guidSpotlessRequestID As Guid) As clsRalbetoDsSpotlessRequest
	Try

		Dim strSql As String
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			sqlCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetRecord = New clsRalbetoDsSpotlessRequest()
			  sqlDataAdapter.Fill(GetRecord, "SpotlessRequest")              '						This is the name from the table it came from.
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetRecord: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function
  ''' <summary>
  ''' An equality-filtered read into a typed DataSet, built the same way as GetDataSet(ParamArray).
  ''' With no parameters it returns every row, not a single record.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
	Try

		Dim strSql As String
		Dim aspParam As SqlParameter

		Dim aTmp As New List(Of String)
		strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
		For Each aspParam In aspParams
		  ' A name without the leading "@" stops the call before any connection is opened.
		  If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
		  aTmp.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
		Next aspParam

		If aTmp.Count > 0 Then strSql &= " WHERE " & Join(aTmp.ToArray, " AND ")

		Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
		sqlConnection.Open()
		  Using sqlCommand As New SqlCommand(strSql, sqlConnection)
			sqlCommand.CommandTimeout = 15
			sqlCommand.Parameters.AddRange(aspParams)
			Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
			  GetRecord = New clsRalbetoDsSpotlessRequest()
			  sqlDataAdapter.Fill(GetRecord, "SpotlessRequest")              '						This is the name from the table it came from.
			End Using
		  End Using
		sqlConnection.Close()
		End Using
	Catch eX As Threading.ThreadAbortException
	  Throw
	Catch eX As Exception
	  Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetRecord: Error retrieving data from table ""SpotlessRequest"": " & eX.Message, eX)
	End Try
  End Function

#End Region

End Class
