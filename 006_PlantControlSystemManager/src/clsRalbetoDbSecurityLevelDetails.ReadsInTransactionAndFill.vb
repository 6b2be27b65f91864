' Reads rows of the SecurityLevelDetails table into the class's typed DataTable, its typed DataSet
' or a caller's DataSet, always selecting the same three columns. The GetDataTable, GetDataSet and
' GetRecord families run on a connection and transaction the caller supplies, while the Fill
' family opens and closes its own connection from modGlobals and uses no transaction. Filters come
' either as three fixed key values bound to named parameters, or as a ParamArray of SqlParameter
' objects whose names become the WHERE columns. Every Sort variant first passes its ORDER BY text
' through ValidateSecurityLevelDetailsOrderBy, because that text is concatenated into the SQL
' rather than bound. Each method wraps failures in an ApplicationException, except
' ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevelDetails

	''' <summary>
	''' Guards the ORDER BY text that the Sort methods concatenate into SQL. It returns silently
	''' when the text matches and throws ApplicationException otherwise.
	''' </summary>
	Private Shared Sub ValidateSecurityLevelDetailsOrderBy(ByVal strOrderBy As String)
		' Accepts one or more comma-separated identifiers, each optionally in square brackets and
		' optionally followed by ASC or DESC, in any letter case with surrounding whitespace. For
		' example "SecurityLevelForm desc, [SecurityLevelID]" matches, while "SecurityLevelID;
		' DELETE" fails because ';' is not allowed. Expressions such as functions or numbers like
		' "1" also fail, since an identifier must start with a letter or underscore.
		Dim strPattern As String = "^\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?(\s*,\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?)*\s*$"
		' Nothing is rejected before Regex.IsMatch, which would otherwise throw
		' ArgumentNullException. An empty or all-blank string fails the pattern because at least
		' one identifier is required.
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
	End Sub

#Region "GetDataTable"
	'********************************************************************************
	'* GetDataTable
	'* 
	'* Parameters:  scConnection - an open SqlConnection
	'*              stTransaction - the transaction under which this update occurs
	'*              intSecurityLevelID - the value to match in the column [SecurityLevelID]
	'*              strSecurityLevelForm - the value to match in the column [SecurityLevelForm]
	'*              strSecurityLevelFieldsEnabled - the value to match in the column [SecurityLevelFieldsEnabled]
	'* Returns: An instance of clsRalbetoDtSecurityLevelDetails
	'* Throws:  Any underlying SQL exceptions
	'* 
	'********************************************************************************
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails

		' The Catch blocks below turn any failure, including one raised inside this method, into
		' an ApplicationException that names the method and table and keeps the original exception
		' as InnerException.
		Try

			Dim strSql As String
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

			' Passing stTransaction enlists the command in the caller's transaction. SqlClient
			' refuses to execute a command without it when the connection has a pending local
			' transaction, and it lets the read see that transaction's uncommitted changes.
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				' CommandTimeout is in seconds, so the query is abandoned after 15 seconds and the
				' resulting SqlException is wrapped below.
				cmdCommand.CommandTimeout = 15

				' AddWithValue infers the SQL type from the .NET type: the Integer binds as int
				' and the Strings bind as nvarchar. The values are never spliced into the SQL
				' text.
				cmdCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
				cmdCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
				cmdCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails
					' The command's connection is expected to be open already, since it carries
					' the transaction. Fill loads the matching rows into the typed table, which is
					' empty when no row matches all three values.
					daAdaptor.Fill(dtDataTable)
					' Returning inside the Using blocks still disposes the adapter and the
					' command; the filled table is not disposed and belongs to the caller.
					Return dtDataTable
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrowing keeps a thread abort as its own type, so the general Catch below does not
			' wrap it into an ApplicationException.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving " & _
			"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Works like GetDataTable with the same three-key filter, but appends a validated ORDER BY
	''' clause so the returned rows arrive in the requested order.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails

		Try

			' The check runs inside the Try, so a rejected clause reaches the caller as an
			' ApplicationException whose InnerException holds the "Invalid ORDER BY clause"
			' message.
			ValidateSecurityLevelDetailsOrderBy(strOrderBy)
			Dim strSql As String
			' The concatenation is safe to do only after validation, which guarantees strOrderBy
			' holds nothing but identifiers, commas, brackets, whitespace and ASC/DESC.
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled ORDER BY " & _
			strOrderBy

			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15

				cmdCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
				cmdCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
				cmdCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails
					daAdaptor.Fill(dtDataTable)
					Return dtDataTable
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region "GetDataSet"
	'********************************************************************************
	'* GetDataSet
	'* 
	'* Parameters:  scConnection - an open SqlConnection
	'*              stTransaction - the transaction under which this update occurs
	'*              ... - The rest of the arguments are the ones that will be used
	'*                    to filter the result set
	'* Returns: An instance of clsRalbetoDsSecurityLevelDetails
	'* Throws:  Any underlying SQL exceptions
	'* 
	'* Remarks: The SQL-SELECT command executes using the arguments of the method
	'* 
	'********************************************************************************
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsSecurityLevelDetails
		' Unfiltered read of every row in the table, run inside the caller's transaction.
		Try
			Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					' Rows go into the DataSet table named "SecurityLevelDetails", so they land in
					' the typed table of that name if the dataset defines one.
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Same unfiltered read as GetDataSet, with the validated ORDER BY text appended after the
	''' table name.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsSecurityLevelDetails
		Try
			ValidateSecurityLevelDetailsOrderBy(strOrderBy)
			Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] ORDER BY " & _
				strOrderBy

			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Builds the WHERE clause from the parameters themselves: each parameter name, minus its '@',
	''' is taken as a column name and compared with =. Several parameters are combined with AND.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevelDetails
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			For Each spParam In aspParams
				' The name is used both as the SQL placeholder and as the source of the column
				' name, so without the leading '@' neither would be valid.
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends, so "@SecurityLevelForm" produces
				' "[SecurityLevelForm] = @SecurityLevelForm". The name after the '@' must
				' therefore match a real column of the table, or the server rejects the query.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters the WHERE clause is omitted and every row is returned.
			If (lstWhere.Count > 0) Then
				strSql = strSql & " WHERE " & Strings.Join(lstWhere.ToArray, " AND ")
			End If
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				' The caller's SqlParameter objects are attached directly, so their values, types
				' and sizes are what the server receives.
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the parameter-built WHERE clause of the ParamArray GetDataSet with a validated
	''' ORDER BY clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevelDetails
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If (lstWhere.Count > 0) Then
				strSql = strSql & " WHERE " & Strings.Join(lstWhere.ToArray, " AND ")
			End If
			' The ORDER BY is appended only after the WHERE clause is complete, because SQL
			' requires ORDER BY to come last. Validation happens here, after the parameter-name
			' checks, so a bad parameter name is reported before a bad sort clause.
			ValidateSecurityLevelDetailsOrderBy(strOrderBy)
			strSql = strSql & " ORDER BY " & strOrderBy
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	'********************************************************************************
	'* GetDataSetLike
	'* 
	'* Same signature as GetDataSet
	'* But this function uses LIKE comparison for text fields instead of =
	'* 
	'********************************************************************************
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevelDetails
		' Builds the same kind of WHERE clause as the ParamArray GetDataSet, but chooses the
		' comparison operator for each parameter from the type of its value.
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only a String value selects LIKE, so the caller must put the wildcards in the
				' value itself. For example, a value of "Main%" for @SecurityLevelForm matches
				' every form starting with "Main", and a value without % or _ behaves much like
				' equality. A value of Nothing or DBNull is not a String, so it gets =.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSql = strSql & " WHERE " & Strings.Join(lstWhere.ToArray, " AND ")
			End If
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The LIKE-based filter of GetDataSetLike followed by a validated ORDER BY clause, appended
	''' after the WHERE clause for the same reason as in GetDataSetSort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevelDetails
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSql = strSql & " WHERE " & Strings.Join(lstWhere.ToArray, " AND ")
			End If
			' Validation is inside the Try, so a rejected sort clause is wrapped like any other
			' failure.
			ValidateSecurityLevelDetailsOrderBy(strOrderBy)
			strSql = strSql & " ORDER BY " & strOrderBy
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same three-key equality query as GetDataTable, but the rows go into the typed DataSet's
	''' SecurityLevelDetails table instead of a standalone typed table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDsSecurityLevelDetails

		Try
			Dim strSql As String
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15

				cmdCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
				cmdCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
				cmdCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Despite returning a "record", this runs the same three-key query as GetDataSet and returns
	''' the whole DataSet. Nothing limits or checks the row count, so callers must handle zero or
	''' several rows.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDsSecurityLevelDetails

		Try
			Dim strSql As String
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15

				cmdCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
				cmdCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
				cmdCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetRecord: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Equality-filtered read driven by the parameter names, like the ParamArray GetDataSet. The
	''' result can hold any number of rows.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevelDetails
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If (lstWhere.Count > 0) Then
				strSql = strSql & " WHERE " & Strings.Join(lstWhere.ToArray, " AND ")
			End If
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetRecord: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	'********************************************************************************
	'* GetRecordLike
	'* 
	'* Same signature as GetDataSet
	'* But this function uses LIKE comparison for text fields instead of =
	'* 
	'********************************************************************************
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevelDetails
		' LIKE-or-equals filter built exactly as in GetDataSetLike, differing only in the method
		' name used in the error message.
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The operator depends on the runtime type of Value, so a text column compared
				' through a non-String value still uses =.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSql = strSql & " WHERE " & Strings.Join(lstWhere.ToArray, " AND ")
			End If
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdaptor As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails
					daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetRecord: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region "Fill"
	'********************************************************************************
	'* Fill
	'* 
	'* Parameters:  dsDataSet - the data set who's SecurityLevelDetails table to be filled
	'* Throws:  Any underlying SQL exceptions
	'* 
	'********************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' Unlike the Get methods, the Fill methods take no connection or transaction. Their reads
		' are therefore not part of any transaction a caller holds elsewhere.
		Try
			Dim strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			' A new connection is built from the global connection string for each call and is
			' released when the Using block ends.
			Using conConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, conConnection)
					cmdCommand.CommandTimeout = 15
					Using daAdaptor As New SqlDataAdapter(cmdCommand)
						' Fill adds the rows into the caller's existing "SecurityLevelDetails"
						' table, creating it if absent, instead of replacing its contents. Calling
						' it twice on the same dataset can therefore accumulate rows unless the
						' table has a primary key to merge on.
						daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					End Using
				End Using
				' The explicit Close runs only on success; on an exception, the Using block's
				' Dispose closes the connection instead.
				conConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the caller's dataset on a private connection, like Fill, but with rows ordered by the
	''' validated clause.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			' Validation happens before the connection is opened, so a rejected clause costs no
			' database round trip.
			ValidateSecurityLevelDetailsOrderBy(strOrderBy)
			Dim strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] ORDER BY " & _
				strOrderBy
			Using conConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, conConnection)
					cmdCommand.CommandTimeout = 15
					Using daAdaptor As New SqlDataAdapter(cmdCommand)
						daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					End Using
				End Using
				conConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Combines the parameter-name WHERE construction of the ParamArray GetDataSet with the
	''' self-managed connection of Fill.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			For Each spParam In aspParams
				' The name check runs before any connection is opened, so a malformed parameter
				' fails without touching the database.
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If (lstWhere.Count > 0) Then
				strSql = strSql & " WHERE " & Strings.Join(lstWhere.ToArray, " AND ")
			End If
			Using conConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, conConnection)
					cmdCommand.CommandTimeout = 15
					' The parameters are bound to this command only after the connection opens. An
					' empty array adds nothing and leaves the query unfiltered.
					cmdCommand.Parameters.AddRange(aspParams)
					Using daAdaptor As New SqlDataAdapter(cmdCommand)
						daAdaptor.Fill(dsDataSet, "SecurityLevelDetails")
					End Using
				End Using
				conConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving " & _
					"data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

End Class
