Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbReturnTemplates

#Region " Public Methods - Get Data "
	''-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into a new dataset. Uses a transaction-protected environment.
	''' </summary>
	''' <param name="strOrderBy">Column name to sort data by.</param>
	''' <param name="scConnection">SqlConnection to use for the transaction.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
	''' <returns>A filled dataset of all the data in the table.</returns>
	Friend Shared Function GetDataSetSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction) As clsRalbetoDsReturnTemplates
		' Returns every row ordered by strOrderBy. ORDER BY cannot take a parameter, so the sort
		' text is concatenated into the SQL and is checked against the pattern first.
		' "ReturnTemplateText DESC, [ReturnTemplateID]" passes; anything with quotes, semicolons
		' or parentheses fails. The caller owns scConnection: it must already be open, and
		' stTransaction must be the transaction running on it. SqlClient rejects a command without
		' that transaction while a local transaction is pending on the connection.
		Try
			'accept only column names with an optional sort direction
			If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
				' This throw is inside the Try, so callers receive an ApplicationException
				' wrapping it, never a bare ArgumentException. A Nothing strOrderBy makes
				' Regex.IsMatch throw ArgumentNullException, which is wrapped the same way.
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates] " _
			 & "ORDER BY " & strOrderBy
			'create command and connect to database
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
				' Fifteen seconds, half the SqlCommand default. A query that runs longer raises a
				' SqlException, which reaches the caller wrapped by the handler below.
				scCommand.CommandTimeout = 15
				Using sdAdapter As New SqlDataAdapter(scCommand)
					'fill the dataset
					Dim dsDataSet As New clsRalbetoDsReturnTemplates
					' Rows load into the table named "ReturnTemplates" of the new typed dataset.
					' When nothing matches, that table is empty; the method does not return
					' Nothing.
					sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					'return value
					Return dsDataSet
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			' Rethrown as is, so a thread abort is not turned into an ApplicationException by the
			' general handler below.
			Throw
		Catch Ex As Exception
			' The original exception stays available as InnerException; only its message is copied
			' into the text.
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Function
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into a new dataset. Uses a transaction-protected environment.
	''' </summary>
	''' <param name="scConnection">SqlConnection to use for the transaction.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	''' <returns>A filled dataset of all the data in the table.</returns>
	Friend Shared Function GetDataSet( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturnTemplates
		' Equality filter built from the parameters. Each name minus its "@" is taken as a column
		' of ReturnTemplates, and the conditions are joined with AND. With no parameters there is
		' no WHERE clause and every row comes back.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				' The same name is written into the SQL after the "=", so it must start with "@"
				' to be a T-SQL variable reference that matches the bound parameter.
				If Not asp.ParameterName.StartsWith("@") Then
					' Thrown inside the Try, so it reaches the caller wrapped in a second
					' ApplicationException.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				' Trim strips "@" from both ends, so "@ReturnTemplateText" gives
				' "[ReturnTemplateText] = @ReturnTemplateText". The remaining name has to be an
				' existing column of ReturnTemplates, or SQL Server rejects the query.
				lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			' Two parameters give "WHERE [A] = @A AND [B] = @B". Only AND is ever built; there is
			' no way to ask for OR here.
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'create command and connect to database
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' Every variable named in the WHERE has a bound parameter because both come from
				' the same array. A SqlParameter can belong to only one command's collection and
				' stays attached after the command is disposed, so the same objects cannot be
				' passed to a second call.
				scCommand.Parameters.AddRange(aspParams)
				Using sdAdapter As New SqlDataAdapter(scCommand)
					'fill the dataset
					Dim dsDataSet As New clsRalbetoDsReturnTemplates
					sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					'return value
					Return dsDataSet
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Function
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into a new dataset. Uses a transaction-protected environment.
	''' </summary>
	''' <param name="strOrderBy">Column name to sort data by.</param>
	''' <param name="scConnection">SqlConnection to use for the transaction.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	''' <returns>A filled dataset of all the data in the table.</returns>
	Friend Shared Function GetDataSetSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturnTemplates
		' Same filter as GetDataSet with parameters, followed by an ORDER BY checked against the
		' same pattern. The check runs before any command is created, so a rejected sort never
		' reaches the database.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'accept only column names with an optional sort direction
			If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
			' Appended only after the pattern check passes. The WHERE is built first because SQL
			' Server requires ORDER BY to be the last clause.
			strQuery &= " ORDER BY " & strOrderBy
			'create command and connect to database
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdAdapter As New SqlDataAdapter(scCommand)
					'fill the dataset
					Dim dsDataSet As New clsRalbetoDsReturnTemplates
					sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					'return value
					Return dsDataSet
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Function
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into a new dataset. Uses a transaction-protected environment.
	''' </summary>
	''' <param name="scConnection">SqlConnection to use for the transaction.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	''' <returns>A filled dataset of all the data in the table.</returns>
	Friend Shared Function GetDataSetLike( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturnTemplates
		' Pattern filter: parameters whose Value is a String compare with LIKE, all others with
		' "=". The caller supplies the wildcards, so "Stop%" matches texts starting with "Stop". A
		' value without % or _ matches only the whole text.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				' The choice rests on the runtime type of Value, not on SqlDbType. A Nothing or
				' DBNull Value takes the "=" branch, and "= NULL" matches no row under the default
				' ANSI_NULLS setting.
				If TypeOf (asp.Value) Is String Then
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
				Else
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
				End If
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'create command and connect to database
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdAdapter As New SqlDataAdapter(scCommand)
					'fill the dataset
					Dim dsDataSet As New clsRalbetoDsReturnTemplates
					sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					'return value
					Return dsDataSet
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Function
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into a new dataset. Uses a transaction-protected environment.
	''' </summary>
	''' <param name="strOrderBy">Column name to sort data by.</param>
	''' <param name="scConnection">SqlConnection to use for the transaction.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	''' <returns>A filled dataset of all the data in the table.</returns>
	Friend Shared Function GetDataSetLikeSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturnTemplates
		' GetDataSetLike filter plus a validated ORDER BY, built in the same order as
		' GetDataSetSort.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				If TypeOf (asp.Value) Is String Then
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
				Else
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
				End If
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'accept only column names with an optional sort direction
			If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
			strQuery &= " ORDER BY " & strOrderBy
			'create command and connect to database
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdAdapter As New SqlDataAdapter(scCommand)
					'fill the dataset
					Dim dsDataSet As New clsRalbetoDsReturnTemplates
					sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					'return value
					Return dsDataSet
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Function
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into a new dataset. Uses a transaction-protected environment.
	''' </summary>
	''' <param name="scConnection">SqlConnection to use for the transaction.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
	''' <param name="intReturnTemplateID">ReturnTemplateID.</param>
	''' <returns>A filled dataset of all the data in the table.</returns>
	Friend Shared Function GetDataSet( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intReturnTemplateID As Integer) As clsRalbetoDsReturnTemplates
		' Returns the rows whose ReturnTemplateID equals intReturnTemplateID; an unknown ID leaves
		' the table empty. The query text is fixed, and the ID travels only as a parameter.
		Try
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates] " _
			 & "WHERE " _
			 & "[ReturnTemplateID] = @ReturnTemplateID"
			'create command and connect to database
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' AddWithValue infers SqlDbType.Int from the Integer argument.
				scCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
				Using sdAdapter As New SqlDataAdapter(scCommand)
					'fill the dataset
					Dim dsDataSet As New clsRalbetoDsReturnTemplates
					sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					'return value
					Return dsDataSet
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Function
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves a single record from the database and inserts into a dataset.
	''' </summary>
	''' <param name="scConnection">SqlConnection to use for the transaction.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
	''' <param name="intReturnTemplateID">ReturnTemplateID.</param>
	''' <returns>A filled dataset of the data in the table.</returns>
	Friend Shared Function GetRecord( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intReturnTemplateID As Integer) As clsRalbetoDsReturnTemplates
		' Same query and result as GetDataSet with an ID; only the error text differs, naming
		' GetRecord.
		Try
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates] " _
			 & "WHERE " _
			 & "[ReturnTemplateID] = @ReturnTemplateID"
			'create command and connect to database
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
				Using sdAdapter As New SqlDataAdapter(scCommand)
					'fill the dataset
					Dim dsDataSet As New clsRalbetoDsReturnTemplates
					sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					'return value
					Return dsDataSet
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetRecord: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Function
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into a new dataset. Uses a transaction-protected environment.
	''' </summary>
	''' <param name="scConnection">SqlConnection to use for the transaction.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	''' <returns>A filled dataset of all the data in the table.</returns>
	Friend Shared Function GetRecord( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturnTemplates
		' Same as GetDataSet with parameters. The returned table holds every matching row, not
		' just one, and with no parameters it holds the whole table.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'create command and connect to database
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdAdapter As New SqlDataAdapter(scCommand)
					'fill the dataset
					Dim dsDataSet As New clsRalbetoDsReturnTemplates
					sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					'return value
					Return dsDataSet
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetRecord: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Function
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into a new dataset. Uses a transaction-protected environment.
	''' </summary>
	''' <param name="scConnection">SqlConnection to use for the transaction.</param>
	''' <param name="stTransaction">SqlTransaction object.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	''' <returns>A filled dataset of all the data in the table.</returns>
	Friend Shared Function GetRecordLike( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturnTemplates
		' Same as GetDataSetLike; all matching rows are returned, not just one.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				If TypeOf (asp.Value) Is String Then
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
				Else
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
				End If
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'create command and connect to database
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdAdapter As New SqlDataAdapter(scCommand)
					'fill the dataset
					Dim dsDataSet As New clsRalbetoDsReturnTemplates
					sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					'return value
					Return dsDataSet
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetRecord: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Function
#End Region

#Region " Public Methods - Get Data - Without Transaction "
	''-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into the supplied dataset.
	''' </summary>
	''' <param name="dsDataSet">dataset to fill.</param>
	Friend Shared Sub Fill( _
	 ByVal dsDataSet As DataSet)
		' Runs on its own connection from modGlobals.Connection.RalbetoConnectionString, opened and
		' disposed within the call, so it takes part in no caller transaction. Rows go into the
		' "ReturnTemplates" table of dsDataSet; Fill creates that table if the dataset has none.
		Try
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			'connect to connection
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				'create command
				Using scCommand As New SqlCommand(strQuery, scConnection)
					scCommand.CommandTimeout = 15
					'fill the dataset
					Using sdAdapter As New SqlDataAdapter(scCommand)
						' Rows already in the table stay. If the table has a primary key, fetched
						' rows with a matching key overwrite those rows; otherwise a second call
						' appends duplicates.
						sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					End Using
				End Using
				' Reached only on success. On an exception, leaving the Using block disposes the
				' connection, which also closes it.
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.Fill: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Sub
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into the supplied dataset.
	''' </summary>
	''' <param name="dsDataSet">dataset to fill.</param>
	''' <param name="strOrderBy">Column name to sort data by.</param>
	Friend Shared Sub FillSort( _
	 ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String)
		' The pattern check comes before the connection is opened, so a rejected sort costs no
		' round trip.
		Try
			'accept only column names with an optional sort direction
			If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates] " _
			 & "ORDER BY " & strOrderBy
			'connect to connection
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				'create command
				Using scCommand As New SqlCommand(strQuery, scConnection)
					scCommand.CommandTimeout = 15
					'fill the dataset
					Using sdAdapter As New SqlDataAdapter(scCommand)
						sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.Fill: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Sub
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into the supplied dataset.
	''' </summary>
	''' <param name="dsDataSet">dataset to fill.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	Friend Shared Sub Fill( _
	 ByVal dsDataSet As DataSet, _
	 ByVal ParamArray aspParams() As SqlParameter)
		' Same equality filter as GetDataSet with parameters, run on a fresh connection outside
		' any transaction. With no parameters the whole table is added.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'connect to connection
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				'create command
				Using scCommand As New SqlCommand(strQuery, scConnection)
					scCommand.CommandTimeout = 15
					' These parameter objects stay attached to this command's collection, so they
					' cannot be reused in another call.
					scCommand.Parameters.AddRange(aspParams)
					'fill the dataset
					Using sdAdapter As New SqlDataAdapter(scCommand)
						sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.Fill: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Sub
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into the supplied dataset.
	''' </summary>
	''' <param name="dsDataSet">dataset to fill.</param>
	''' <param name="strOrderBy">Column name to sort data by.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	Friend Shared Sub FillSort( _
	 ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal ParamArray aspParams() As SqlParameter)
		' Equality filter plus a validated ORDER BY, run on a fresh connection. The sort only
		' orders the fetched rows; rows already in dsDataSet keep their place.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'accept only column names with an optional sort direction
			If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
			strQuery &= " ORDER BY " & strOrderBy
			'connect to connection
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				'create command
				Using scCommand As New SqlCommand(strQuery, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					'fill the dataset
					Using sdAdapter As New SqlDataAdapter(scCommand)
						sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.Fill: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Sub
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into the supplied dataset.
	''' </summary>
	''' <param name="dsDataSet">dataset to fill.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	Friend Shared Sub FillLike( _
	 ByVal dsDataSet As DataSet, _
	 ByVal ParamArray aspParams() As SqlParameter)
		' LIKE for String values and "=" for everything else, as in GetDataSetLike, run on a fresh
		' connection.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				If TypeOf (asp.Value) Is String Then
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
				Else
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
				End If
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'connect to connection
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				'create command
				Using scCommand As New SqlCommand(strQuery, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					'fill the dataset
					Using sdAdapter As New SqlDataAdapter(scCommand)
						sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.Fill: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Sub
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into the supplied dataset.
	''' </summary>
	''' <param name="dsDataSet">dataset to fill.</param>
	''' <param name="strOrderBy">Column name to sort data by.</param>
	''' <param name="aspParams">A series of SqlParameter objects to be used in the Where clause.
	''' Column names are assumed to be the same as the parameter names less the leading "@".</param>
	Friend Shared Sub FillLikeSort( _
	 ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal ParamArray aspParams() As SqlParameter)
		' LIKE filter plus a validated ORDER BY on a fresh connection. The order is checked only
		' after the WHERE text is complete, but still before the connection opens.
		Try
			'dynamically create WHERE clauses from Parameters
			Dim lstWhere As New List(Of String)
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				If TypeOf (asp.Value) Is String Then
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
				Else
					lstWhere.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
				End If
			Next
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates]"
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'accept only column names with an optional sort direction
			If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
			strQuery &= " ORDER BY " & strOrderBy
			'connect to connection
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				'create command
				Using scCommand As New SqlCommand(strQuery, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					'fill the dataset
					Using sdAdapter As New SqlDataAdapter(scCommand)
						sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.Fill: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Sub
	'-----------------------------------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves data from the database and inserts into the supplied dataset.
	''' </summary>
	''' <param name="dsDataSet">dataset to fill.</param>
	''' <param name="intReturnTemplateID">ReturnTemplateID.</param>
	Friend Shared Sub Fill( _
	 ByVal dsDataSet As DataSet, _
	 ByVal intReturnTemplateID As Integer)
		' Fetches by ID on a fresh connection. An unknown ID adds no rows and leaves existing rows
		' in dsDataSet untouched.
		Try
			'create query
			Dim strQuery As String = "" _
			 & "SELECT " _
			 & "[ReturnTemplateID], " _
			 & "[ReturnTemplateText] " _
			 & "FROM " _
			 & "[ReturnTemplates] " _
			 & "WHERE " _
			 & "[ReturnTemplateID] = @ReturnTemplateID"
			'connect to connection
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				'create command
				Using scCommand As New SqlCommand(strQuery, scConnection)
					scCommand.CommandTimeout = 15
					' AddWithValue infers SqlDbType.Int from the Integer argument.
					scCommand.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
					'fill the dataset
					Using sdAdapter As New SqlDataAdapter(scCommand)
						sdAdapter.Fill(dsDataSet, "ReturnTemplates")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturnTemplates.Fill: Error retrieving data from table ""ReturnTemplates"": " & Ex.Message, Ex)
		End Try
	End Sub
#End Region

End Class
