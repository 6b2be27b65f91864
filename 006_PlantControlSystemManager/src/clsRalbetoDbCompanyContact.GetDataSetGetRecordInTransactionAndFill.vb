Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCompanyContact

#Region " Methods "

#Region " GetDataSetLike "
	'''============================================================================
	''' <summary>
	''' Retrieves all records from table [CompanyContact]
	''' </summary>
	''' <param name="scConnection">During transaction: the SqlConnection of the transaction</param>
	''' <param name="stTransaction">The SqlTransaction if a transaction is active, otherwise omitted</param>
	''' <param name="aspParams">Optional parameters for selecting records</param>
	''' <returns>
	''' A typed dataset containing all records in the database table [CompanyContact]
	''' 	or just the records found in the database table [CompanyContact] based on
	''' 	field values passed as parametes
	''' </returns>
	'''============================================================================

	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter() _
	 ) As clsRalbetoDsCompanyContact
		' This builds a SELECT whose WHERE clause comes from the parameter names, with string
		' values matched by LIKE and all others by =. It runs on the caller's connection and
		' transaction.
		Dim sSql As String
		Dim colParamsList As List(Of String)
		Dim spParam As SqlParameter

		Try
			' Build SQL statement including parameter names from passed arguments
			colParamsList = New List(Of String)
			' Result columns are mapped to the typed table by name, so their order here (Wednesday
			' after Completed) does not matter. Every query in this class repeats this list, so a
			' new column has to be added to each copy before it reaches the datasets.
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

			' Loop thru parameters to build where clause
			For Each spParam In aspParams
				' Check parameter name syntax.
				If Not spParam.ParameterName.StartsWith("@") Then
					' The regex below also requires the leading @. This check runs first only to
					' give a more specific message for that case.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The name goes into the SQL text as a bracketed column name. Only an @ followed
				' by letters, digits or underscores is accepted, so names with spaces, brackets or
				' punctuation are rejected before any SQL is built.
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
					Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				End If
				' The column name is the parameter name without its @, so every parameter name
				' must equal a column of [CompanyContact]. Trim strips only that one @, because
				' the regex above allows no other.
				If TypeOf spParam.Value Is String Then
					' String values are matched with LIKE, so the caller puts any % or _ wildcards
					' into the value itself, and a string without wildcards behaves like an exact
					' match. For example, @CompanyContactLastName = "Sm%" adds
					' "[CompanyContactLastName] LIKE @CompanyContactLastName" and finds both Smith
					' and Smythe.
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
				Else
					' Every non-string value, such as an Integer ID or a Boolean day flag, is
					' compared with =. A value of DBNull.Value also ends up here. With ANSI_NULLS
					' on, which is how SqlClient connections start, "= NULL" matches no row.
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add where parameters if specified
			If colParamsList.Count > 0 Then
				' The conditions are joined with AND, so a row must satisfy every parameter. For
				' example, @CompanyID = 5 plus @CompanyContactLastName = "Sm%" gives " WHERE
				' [CompanyID] = @CompanyID AND [CompanyContactLastName] LIKE
				' @CompanyContactLastName". With no parameters there is no WHERE clause and every
				' row is returned.
				sSql &= " WHERE " & Join(colParamsList.ToArray, " AND ")
			End If

			' Create command objects
			Using cmdSelect As New SqlCommand(sSql, scConnection, stTransaction)
				' The timeout is in seconds, half the SqlCommand default of 30. A slower query
				' ends in a SqlException that surfaces wrapped below. The parameters added next
				' are the caller's own objects, and a SqlParameter can belong to only one
				' command's collection, so each call needs parameter objects that have not been
				' added to another command.
				cmdSelect.CommandTimeout = 15

				' Add parameters
				cmdSelect.Parameters.AddRange(aspParams)

				' Fill opens scConnection if it is closed and closes it again afterwards, but
				' leaves an already open connection open. When the connection has a pending
				' transaction, stTransaction must be that transaction or execution fails. Outside
				' a transaction, pass Nothing.
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the dataset
					GetDataSetLike = New clsRalbetoDsCompanyContact
					' When no row matches, the result is a dataset with no CompanyContact rows,
					' not Nothing and not an exception.
					daAdapter.Fill(GetDataSetLike, "CompanyContact")
				End Using
			End Using

		Catch e As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it keeps its type. Without this handler, the
			' general handler below would wrap it in an ApplicationException.
			Throw

		Catch e As Exception
			' The original exception, often a SqlException, stays reachable as InnerException, and
			' its message is also appended here.
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Function

#End Region

#Region " GetDataSetLikeSort "
	'''============================================================================
	''' <summary>
	''' Retrieves all records from table [CompanyContact]
	''' </summary>
	''' <param name="strOrderBy">Column name(s) to be used for data sorting</param>
	''' <param name="scConnection">During transaction: the SqlConnection of the transaction</param>
	''' <param name="stTransaction">The SqlTransaction if a transaction is active, otherwise omitted</param>
	''' <param name="aspParams">Optional parameters for selecting records</param>
	''' <returns>
	''' A typed dataset containing all records in the database table [CompanyContact]
	''' 	or just the records found in the database table [CompanyContact] based on
	''' 	field values passed as parametes
	''' </returns>
	'''============================================================================

	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter() _
	 ) As clsRalbetoDsCompanyContact
		' This uses the same filtering as GetDataSetLike and then appends strOrderBy as the ORDER
		' BY clause, after the WHERE clause.
		Dim sSql As String
		Dim colParamsList As List(Of String)
		Dim spParam As SqlParameter

		Try
			' Build SQL statement including parameter names from passed arguments
			colParamsList = New List(Of String)
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

			' Loop thru parameters to build where clause
			For Each spParam In aspParams
				' Check parameter name syntax.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
					Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
				Else
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add where parameters if specified
			If colParamsList.Count > 0 Then
				sSql &= " WHERE " & Join(colParamsList.ToArray, " AND ")
			End If

			' Check sort expression
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' strOrderBy goes into the SQL text exactly as written. It must be a list of column
				' names, each with an optional ASC or DESC, so a plain list such as
				' "[CompanyContactLastName], [CompanyContactFirstName] DESC" passes.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' Add order by clause
			sSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create command objects
			Using cmdSelect As New SqlCommand(sSql, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 15

				' Add parameters
				cmdSelect.Parameters.AddRange(aspParams)

				' Fill leaves an open transaction connection open and opens and closes a closed
				' one. stTransaction must be the connection's pending transaction when there is
				' one.
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the dataset
					GetDataSetLikeSort = New clsRalbetoDsCompanyContact
					' When no row matches, the returned dataset holds no CompanyContact rows. The
					' ORDER BY sets the row order in the filled table.
					daAdapter.Fill(GetDataSetLikeSort, "CompanyContact")
				End Using
			End Using

		Catch e As Threading.ThreadAbortException
			' A thread abort is rethrown as is, so the general handler below does not wrap it.
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Function

#End Region

#Region " GetDataSet "
	'''============================================================================
	''' <summary>
	''' Retrieves all records from table [CompanyContact]
	''' </summary>
	''' <param name="scConnection">During transaction: the SqlConnection of the transaction</param>
	''' <param name="stTransaction">The SqlTransaction if a transaction is active, otherwise omitted</param>
	''' <returns>
	''' A typed dataset containing all records in the database table [CompanyContact]
	''' 	or just the records found in the database table [CompanyContact] based on
	''' 	field values passed as parametes
	''' </returns>
	'''============================================================================

	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, ByVal intCompanyContactID As Integer _
		 ) As clsRalbetoDsCompanyContact
		' This reads by CompanyContactID on the caller's connection. AddWithValue sends the
		' Integer as an Int parameter.
		Dim sSql As String

		Try
			' Build SQL statement
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact] WHERE [CompanyContactID] = @CompanyContactID"

			' Create command objects
			Using cmdSelect As New SqlCommand(sSql, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 15

				' Add parameters
				cmdSelect.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the dataset
					GetDataSet = New clsRalbetoDsCompanyContact
					' An ID with no row gives a dataset with no CompanyContact rows, and no
					' exception is raised.
					daAdapter.Fill(GetDataSet, "CompanyContact")
				End Using
			End Using

		Catch e As Threading.ThreadAbortException
			' A thread abort passes through unwrapped.
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Function

#End Region

#Region " GetRecord "
	'''============================================================================
	''' <summary>
	''' Retrieves record from table [CompanyContact] matching passed arguments
	''' </summary>
	''' <param name="scConnection">During transaction: the SqlConnection of the transaction</param>
	''' <param name="stTransaction">The SqlTransaction if a transaction is active, otherwise omitted</param>
	''' <returns>
	''' A typed dataset containing the record in the database table [CompanyContact] if found
	''' </returns>
	'''============================================================================

	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, ByVal intCompanyContactID As Integer _
	 ) As clsRalbetoDsCompanyContact
		' This runs the same query as GetDataSet(connection, transaction, ID). Only the method
		' name in the error message differs.
		Dim sSql As String

		Try
			' Build SQL statement
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact] WHERE [CompanyContactID] = @CompanyContactID"

			' Create command objects
			Using cmdSelect As New SqlCommand(sSql, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 15

				' Add parameters
				cmdSelect.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the dataset
					GetRecord = New clsRalbetoDsCompanyContact
					' A missing ID gives a dataset with no rows rather than Nothing.
					daAdapter.Fill(GetRecord, "CompanyContact")
				End Using
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetRecord: Error retrieving data from table ""CompanyContact"": " & e.Message, e)
		End Try

	End Function

#End Region

#Region " GetRecord Params "
	'''============================================================================
	''' <summary>
	''' Retrieves record from table [CompanyContact] matching passed arguments
	''' </summary>
	''' <param name="scConnection">During transaction: the SqlConnection of the transaction</param>
	''' <param name="stTransaction">The SqlTransaction if a transaction is active, otherwise omitted</param>
	''' <param name="aspParams">Optional parameters for selecting records</param>
	''' <returns>
	''' A typed dataset containing the record in the database table [CompanyContact] if found
	''' </returns>
	'''============================================================================

	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter() _
	 ) As clsRalbetoDsCompanyContact
		' Unlike GetRecordLike, every parameter here is compared with =, strings included, so a
		' value such as "Sm%" matches only that literal text. The parameter names still have to be
		' column names.
		Dim sSql As String
		Dim colParamsList As List(Of String)
		Dim spParam As SqlParameter

		Try
			' Build SQL statement including parameter names from passed arguments
			colParamsList = New List(Of String)
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

			' Loop thru parameters to build where clause
			For Each spParam In aspParams
				' Check parameter name syntax.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
					Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				End If
				colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
			Next

			' Add where parameters if specified
			If colParamsList.Count > 0 Then
				' Conditions are joined with AND. With no parameters, every row of the table is
				' returned.
				sSql &= " WHERE " & Join(colParamsList.ToArray, " AND ")
			End If

			' Create command objects
			Using cmdSelect As New SqlCommand(sSql, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 15

				' Add parameters
				cmdSelect.Parameters.AddRange(aspParams)

				' Fill follows the caller's connection state, opening and closing it only if it
				' was closed. The transaction must match the connection's pending one.
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the dataset
					GetRecord = New clsRalbetoDsCompanyContact
					daAdapter.Fill(GetRecord, "CompanyContact")
				End Using
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetRecord: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Function

#End Region

#Region " GetRecordLike "
	'''============================================================================
	''' <summary>
	''' Retrieves all records from table [CompanyContact]
	''' </summary>
	''' <param name="scConnection">During transaction: the SqlConnection of the transaction</param>
	''' <param name="stTransaction">The SqlTransaction if a transaction is active, otherwise omitted</param>
	''' <param name="aspParams">Optional parameters for selecting records</param>
	''' <returns>
	''' A typed dataset containing all records in the database table [CompanyContact]
	''' 	or just the records found in the database table [CompanyContact] based on
	''' 	field values passed as parametes
	''' </returns>
	'''============================================================================

	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter() _
	 ) As clsRalbetoDsCompanyContact
		' This has the same query building as GetDataSetLike: string values by LIKE and others by
		' =, joined with AND.
		Dim sSql As String
		Dim colParamsList As List(Of String)
		Dim spParam As SqlParameter

		Try
			' Build SQL statement including parameter names from passed arguments
			colParamsList = New List(Of String)
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

			' Loop thru parameters to build where clause
			For Each spParam In aspParams
				' Check parameter name syntax.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
					Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
				Else
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add where parameters if specified
			If colParamsList.Count > 0 Then
				sSql &= " WHERE " & Join(colParamsList.ToArray, " AND ")
			End If

			' Create command objects
			Using cmdSelect As New SqlCommand(sSql, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 15

				' Add parameters
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the dataset
					GetRecordLike = New clsRalbetoDsCompanyContact
					daAdapter.Fill(GetRecordLike, "CompanyContact")
				End Using
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetRecord: Error retrieving data from table ""CompanyContact"": " & e.Message, e)
		End Try

	End Function

#End Region

#Region " Fill(ds) "
	'''============================================================================
	''' <summary>
	''' Retrieves all records from table [CompanyContact] and fills passed dataset
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill</param>
	''' <returns>
	''' The passed DataSet filled with the matching records in the database table [CompanyContact]
	''' </returns>
	'''============================================================================

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' This reads the whole table on its own connection from Connection.RalbetoConnectionString, so
		' it never takes part in a caller's transaction.
		Dim sSql As String

		Try
			' Build SQL statement
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

			' Create connection
			Using cnConnection As New SqlConnection( _
			 PlantControlSystemManager.Connection.RalbetoConnectionString)
				cnConnection.Open()

				' Create command objects
				Using cmdSelect As New SqlCommand(sSql, cnConnection)
					cmdSelect.CommandTimeout = 15

					' Rows are merged into dsDataSet's CompanyContact table, which is created if
					' it is missing. If that table has a primary key, rows with the same key are
					' refreshed. Without one, a second call appends duplicate rows.
					Using daAdapter As New SqlDataAdapter(cmdSelect)
						' Fill the dataset
						daAdapter.Fill(dsDataSet, "CompanyContact")
					End Using
				End Using
				' Dispose at End Using also closes the connection, and that is the path taken when
				' Fill throws.
				cnConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			' A thread abort is rethrown without wrapping.
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Sub

	''' <summary>
	''' This reads the whole table on its own connection, sorted by strOrderBy. The expression is
	''' screened before the SQL is built; an empty one leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Dim sSql As String

		Try
			' Check sort expression
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' strOrderBy is placed into the SQL text as written. Only column names, each with
				' an optional ASC or DESC, pass.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' Build SQL statement
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile]" & _
				" FROM [CompanyContact]" & _
				" ORDER BY " & OrderByTerm(strOrderBy)

			' Create connection
			Using cnConnection As New SqlConnection( _
			 PlantControlSystemManager.Connection.RalbetoConnectionString)
				cnConnection.Open()

				' Create command objects
				Using cmdSelect As New SqlCommand(sSql, cnConnection)
					cmdSelect.CommandTimeout = 15

					' Rows merge into the CompanyContact table of dsDataSet, keyed by its primary
					' key if it has one.
					Using daAdapter As New SqlDataAdapter(cmdSelect)
						' Fill the dataset
						daAdapter.Fill(dsDataSet, "CompanyContact")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Sub

#End Region

#Region " Fill(ds, params) "
	'''============================================================================
	''' <summary>
	''' Retrieves all records from table [CompanyContact] and fills passed dataset
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill</param>
	''' <param name="aspParams">Optional parameters for selecting records</param>
	''' <returns>
	''' The passed DataSet filled with all records in the database table [CompanyContact]
	''' 	or just the records found in the database table [CompanyContact] based on 
	''' 	field values passed as parametes
	''' </returns>
	'''============================================================================

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal ParamArray aspParams As SqlParameter())
		' Every value is compared with =, strings included. Use FillLike for pattern matching.
		' This method opens its own connection, so it stays outside any caller's transaction.
		Dim sSql As String
		Dim colParamsList As List(Of String)
		Dim spParam As SqlParameter

		Try
			' Build SQL statement including parameter names from passed arguments
			colParamsList = New List(Of String)
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

			' Loop thru parameters to build where clause
			For Each spParam In aspParams
				' Check parameter name syntax.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
					Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				End If
				colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
			Next

			' Add where parameters if specified
			If colParamsList.Count > 0 Then
				sSql &= " WHERE " & Join(colParamsList.ToArray, " AND ")
			End If

			' Create connection
			Using cnConnection As New SqlConnection( _
			 PlantControlSystemManager.Connection.RalbetoConnectionString)
				cnConnection.Open()

				' Create command objects
				Using cmdSelect As New SqlCommand(sSql, cnConnection)
					cmdSelect.CommandTimeout = 15

					' Add parameters
					cmdSelect.Parameters.AddRange(aspParams)

					' Rows merge into dsDataSet, so when the table has no primary key, repeated
					' calls append the same rows again.
					Using daAdapter As New SqlDataAdapter(cmdSelect)
						' Fill the dataset
						daAdapter.Fill(dsDataSet, "CompanyContact")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Sub

	''' <summary>
	''' This matches with = like Fill(ds, params), then sorts by strOrderBy, which must be a
	''' non-empty column list.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
		Dim sSql As String
		Dim colParamsList As List(Of String)
		Dim spParam As SqlParameter

		Try
			' Build SQL statement including parameter names from passed arguments
			colParamsList = New List(Of String)
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

			' Loop thru parameters to build where clause
			For Each spParam In aspParams
				' Check parameter name syntax.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
					Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				End If
				colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
			Next

			' Add where parameters if specified
			If colParamsList.Count > 0 Then
				sSql &= " WHERE " & Join(colParamsList.ToArray, " AND ")
			End If

			' Check sort expression
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' The sort text is placed into the SQL as written, and only a list of column names,
				' each with an optional ASC or DESC, passes.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' Add order by clause
			sSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create connection
			Using cnConnection As New SqlConnection( _
			 PlantControlSystemManager.Connection.RalbetoConnectionString)
				cnConnection.Open()

				' Create command objects
				Using cmdSelect As New SqlCommand(sSql, cnConnection)
					cmdSelect.CommandTimeout = 15

					' Add parameters
					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						' Fill the dataset
						daAdapter.Fill(dsDataSet, "CompanyContact")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Sub

#End Region

#Region " FillLike "
	'''============================================================================
	''' <summary>
	''' Retrieves all records from table [CompanyContact]
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill</param>
	''' <param name="aspParams">Optional parameters for selecting records</param>
	''' <returns>
	''' The passed DataSet with all records in the database table [CompanyContact]
	''' 	or just the records found in the database table [CompanyContact] based on
	''' 	field values passed as parametes
	''' </returns>
	'''============================================================================
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
	 ByVal ParamArray aspParams As SqlParameter())
		' String values are matched with LIKE and others with =. This runs on its own connection,
		' outside any caller's transaction.
		Dim sSql As String
		Dim colParamsList As List(Of String)
		Dim spParam As SqlParameter

		Try
			' Build SQL statement including parameter names from passed arguments
			colParamsList = New List(Of String)
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

			' Loop thru parameters to build where clause
			For Each spParam In aspParams
				' Check parameter name syntax.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
					Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				End If
				' Wildcards come from the caller's value. A string without % or _ acts as an exact
				' match.
				If TypeOf spParam.Value Is String Then
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
				Else
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add where parameters if specified
			If colParamsList.Count > 0 Then
				sSql &= " WHERE " & Join(colParamsList.ToArray, " AND ")
			End If

			' Create connection
			Using cnConnection As New SqlConnection( _
			 PlantControlSystemManager.Connection.RalbetoConnectionString)
				cnConnection.Open()

				' Create command objects
				Using cmdSelect As New SqlCommand(sSql, cnConnection)
					cmdSelect.CommandTimeout = 15

					' Add parameters
					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						' Fill the dataset
						daAdapter.Fill(dsDataSet, "CompanyContact")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Sub


	''' <summary>
	''' This uses LIKE matching for strings, as in FillLike, and then orders by strOrderBy. A
	''' Nothing sort expression passes the check and leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
		Dim sSql As String
		Dim colParamsList As List(Of String)
		Dim spParam As SqlParameter

		Try
			' Build SQL statement including parameter names from passed arguments
			colParamsList = New List(Of String)
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact]"

			' Loop thru parameters to build where clause
			For Each spParam In aspParams
				' Check parameter name syntax.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
					Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
				Else
					colParamsList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add where parameters if specified
			If colParamsList.Count > 0 Then
				sSql &= " WHERE " & Join(colParamsList.ToArray, " AND ")
			End If

			' Check sort expression
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' The sort text goes into the SQL as written. Only a list of column names, each
				' with an optional ASC or DESC, passes.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' Add order by clause
			sSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create connection
			Using cnConnection As New SqlConnection( _
			 PlantControlSystemManager.Connection.RalbetoConnectionString)
				cnConnection.Open()

				' Create command objects
				Using cmdSelect As New SqlCommand(sSql, cnConnection)
					cmdSelect.CommandTimeout = 15

					' Add parameters
					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						' Fill the dataset
						daAdapter.Fill(dsDataSet, "CompanyContact")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Sub

#End Region


#Region " Fill(ds, CompanyContactID) "
	'''============================================================================
	''' <summary>
	''' Retrieves records in table [CompanyContact] based on their key(s) and fills passed dataset
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill</param>
	''' <param name="intCompanyContactID">The key of the record to retrieve</param>
	''' <returns>
	''' The passed DataSet filled with records in the database table [CompanyContact]
	'''  if found
	''' </returns>
	'''============================================================================

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet _
   , ByVal intCompanyContactID As Integer)
		' This merges the row with this CompanyContactID into dsDataSet on its own connection. An
		' ID with no row adds nothing.
		Dim sSql As String

		Try
			' Build SQL statement including parameter names from passed arguments
			sSql = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive]" & _
				", [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday]" & _
				", [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime]" & _
				", [CompanyContactCallTime], [CompanyContactMobile] FROM [CompanyContact] WHERE [CompanyContactID] = @CompanyContactID"

			' Create connection
			Using cnConnection As New SqlConnection( _
			 PlantControlSystemManager.Connection.RalbetoConnectionString)
				cnConnection.Open()

				' Create command objects
				Using cmdSelect As New SqlCommand(sSql, cnConnection)
					cmdSelect.CommandTimeout = 15

					' Add parameters
					cmdSelect.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						' Fill the dataset
						daAdapter.Fill(dsDataSet, "CompanyContact")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			' A thread abort keeps its type rather than being wrapped.
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & e.Message, e)

		End Try

	End Sub

#End Region


#End Region

End Class
