' Loads rows of the Credits table into a caller's DataSet under the table name "Credits". A family
' of shared overloads does this, differing only in how the query is narrowed, ordered and
' connected. Each overload builds the same eleven-column SELECT, may append a WHERE clause from
' CreditID or from caller parameters, may append an ORDER BY that OrderByClause has checked, and
' then runs the query through a SqlDataAdapter. Overloads without a connection argument open and
' close their own connection from Connection.RalbetoConnectionString; the others run on the
' caller's connection, and one of them also on the caller's transaction. Every failure except a
' thread abort reaches the caller as an ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCredits

#Region " Public Methods "

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in unsorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		' Everything, including building the SQL text, sits inside the Try, so any error is caught
		' below and rewrapped with the table name. With no WHERE clause, every row of Credits is
		' returned.
		Try

			' Initialise parameters
			Dim strSqlText As String = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Initialize connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Initialize command
				scConnection.Open()
				' The connection is opened before the command is created. The adapter finds it
				' already open and leaves it open, so the explicit Close below and the Using block
				' are what release it.
				Using scCommand As New SqlCommand(strSqlText, scConnection)
					' CommandTimeout is in seconds. A query still running after 15 seconds fails
					' with a SqlException, which the general catch below turns into an
					' ApplicationException.
					scCommand.CommandTimeout = 15

					' Build and open adapter
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						' Fill creates a DataTable named "Credits" in dsDataSet if there is none,
						' and otherwise adds to the existing one. If that table has no primary
						' key, a second call appends duplicate rows; if it has one, rows with a
						' matching key are refreshed in place.
						sdaAdapter.Fill(dsDataSet, "Credits")
					End Using

				End Using
				' Close returns the connection to the pool before the Using block ends. If an
				' exception is thrown earlier, this line is skipped and the Using block still
				' disposes the connection.
				scConnection.Close()

			End Using

		Catch exThread As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged rather than being buried in the
			' ApplicationException wrapper of the next handler. This catch must stay above the
			' general Exception catch, which would otherwise take it.
			Throw

		Catch exAll As Exception

			' The original exception is kept as InnerException and its message is appended, so
			' callers see both the table name and the database or validation error text.
			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in sorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		' The ORDER BY text comes from OrderByClause, which throws for anything other than known
		' column names with an optional ASC or DESC. Because that call is inside this Try, a bad
		' sort string surfaces as an ApplicationException wrapping the "Invalid sort expression"
		' one.
		Try

			' Initialise parameters
			Dim strSqlText As String = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits] ORDER BY " & OrderByClause(strOrderBy)

			' Initialize connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Initialize command
				scConnection.Open()
				' This uses the same own-connection pattern as the unsorted Fill: open first, run,
				' then close, with Using guaranteeing disposal on failure.
				Using scCommand As New SqlCommand(strSqlText, scConnection)
					scCommand.CommandTimeout = 15

					' Build and open adapter
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						' When the "Credits" table already holds rows, the new rows are added
						' after them, so the requested order holds only among the rows loaded by
						' this call.
						sdaAdapter.Fill(dsDataSet, "Credits")
					End Using

				End Using
				scConnection.Close()

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in unsorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="aspParams"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' Each parameter becomes one equality test against the column named like the parameter
		' without its '@', and the tests are joined with AND. An empty ParamArray adds no WHERE
		' clause and returns every row.
		Try

			' Initialise parameters
			Dim strSqlText As String
			Dim spParam As SqlParameter
			' Collects one "[Column] = @Column" fragment per parameter, in the order the
			' parameters were passed.
			Dim strClauseParams As New List(Of String)

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Add the parameter clauses to the command
			For Each spParam In aspParams

				' The name check runs before anything is sent to the server, so a name such as
				' "CustomerID" without '@' fails early. The ApplicationException thrown here is
				' itself caught by the general handler below and wrapped a second time, so its
				' text appears after the "Error retrieving data" prefix.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					spParam.ParameterName)
				End If

				' Trim strips '@' from both ends of the name, so "@CustomerID" yields
				' "[CustomerID] = @CustomerID". The column comes straight from the parameter name,
				' so that name must match a Credits column or the server rejects the query.
				strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
				spParam.ParameterName)

			Next

			' This guard keeps an empty ParamArray from leaving a dangling " WHERE " that the
			' server could not parse.
			If strClauseParams.Count > 0 Then
				' Example: "@CustomerID" and "@CompanyID" give " WHERE [CustomerID] = @CustomerID
				' AND [CompanyID] = @CompanyID"; every condition must hold, since there is no OR
				' form.
				strSqlText &= " WHERE " & Join(strClauseParams.ToArray(), " AND ")
			End If

			' Initialize connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Initialize command
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlText, scConnection)
					scCommand.CommandTimeout = 15
					' The same SqlParameter objects that named the WHERE clauses are attached
					' here, so the names in the SQL and in the collection match by construction.
					' ADO.NET rejects a parameter object already held by another command's
					' collection with an ArgumentException, so callers need fresh instances for
					' each call.
					scCommand.Parameters.AddRange(aspParams)

					' Build and open adapter
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "Credits")
					End Using

				End Using
				scConnection.Close()

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in sorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="aspParams"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		' Builds the WHERE clause exactly as the unsorted parameter overload does, then appends
		' ORDER BY last, after the WHERE, as SQL requires.
		Try

			' Initialise parameters
			Dim strSqlText As String
			Dim spParam As SqlParameter
			Dim strClauseParams As New List(Of String)

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Add the parameter clauses to the command
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					spParam.ParameterName)
				End If

				strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
				spParam.ParameterName)

			Next

			If strClauseParams.Count > 0 Then
				strSqlText &= " WHERE " & Join(strClauseParams.ToArray(), " AND ")
			End If

			' Example: a parameter "@CustomerID" with sort "RequestedDate DESC, CreditID" produces
			' "... WHERE [CustomerID] = @CustomerID ORDER BY RequestedDate DESC, CreditID".
			strSqlText &= " ORDER BY " & OrderByClause(strOrderBy)

			' Initialize connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Initialize command
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlText, scConnection)
					scCommand.CommandTimeout = 15
					' Parameters are attached only after the SQL text is complete. Their order in
					' the collection does not matter, because SqlClient binds them by name.
					scCommand.Parameters.AddRange(aspParams)

					' Build and open adapter
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "Credits")
					End Using

				End Using
				scConnection.Close()

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in unsorted order, with LIKE clause
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="aspParams"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' Differs from the parameter Fill only in the operator chosen for each parameter: String
		' values are compared with LIKE, and everything else with =.
		Try

			' Initialise parameters
			Dim strSqlText As String
			Dim spParam As SqlParameter
			Dim strClauseParams As New List(Of String)

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Add the parameter clauses to the command
			For Each spParam In aspParams

				' Parameter name must start with a '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					spParam.ParameterName)
				End If

				' Check param type
				If TypeOf spParam.Value Is String Then
					' A String value is used as a LIKE pattern, so the caller supplies the
					' wildcards. For example, "ABC%" for "@CustomerReference" matches every
					' reference starting with ABC, while "ABC" with no wildcard behaves like an
					' exact match.
					strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
					spParam.ParameterName)
				Else
					' Non-string values, such as an Integer ID or a Date, get a plain equality
					' test. The choice depends on the runtime type of Value, not on the
					' parameter's SqlDbType.
					strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
				End If

			Next

			If strClauseParams.Count > 0 Then
				strSqlText &= " WHERE " & Join(strClauseParams.ToArray(), " AND ")
			End If

			' Initialize connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Initialize command
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlText, scConnection)
					scCommand.CommandTimeout = 15
					' Attaching the parameters after the loop means a bad name has already thrown
					' before any command or round trip is made.
					scCommand.Parameters.AddRange(aspParams)

					' Build and open adapter
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "Credits")
					End Using

				End Using
				scConnection.Close()

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in sorted order, with LIKE clause
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="aspParams"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		' Combines the LIKE-or-equals clause building of FillLike with the validated ORDER BY of
		' FillSort.
		Try

			' Initialise parameters
			Dim strSqlText As String
			Dim spParam As SqlParameter
			Dim strClauseParams As New List(Of String)

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Add the parameter clauses to the command
			For Each spParam In aspParams

				' Parameter name must start with a '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					spParam.ParameterName)
				End If

				' Check param type
				If TypeOf spParam.Value Is String Then
					' Example: "@Comment" = "%damage%" and "@CompanyID" = 3 give " WHERE [Comment]
					' LIKE @Comment AND [CompanyID] = @CompanyID".
					strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
					spParam.ParameterName)
				Else
					strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
				End If

			Next

			If strClauseParams.Count > 0 Then
				strSqlText &= " WHERE " & Join(strClauseParams.ToArray(), " AND ")
			End If

			' The sort is appended after any WHERE clause; with no parameters it directly follows
			' "FROM [Credits]".
			strSqlText &= " ORDER BY " & OrderByClause(strOrderBy)

			' Initialize connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Initialize command
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlText, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					' Build and open adapter
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "Credits")
					End Using

				End Using
				scConnection.Close()

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method by primary key in unsorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="intCreditID"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intCreditID As Integer)

		' Filters on CreditID alone. When no row matches, nothing is added to the DataSet except
		' possibly an empty "Credits" table.
		Try

			' Initialise all parameters
			Dim strSqlText As String = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits] " _
			& "WHERE [CreditID] = @CreditID"

			' Initialize connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Initialize command
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlText, scConnection)
					' After the timeout is set, AddWithValue binds intCreditID to @CreditID, the
					' name written into the SQL above; the Integer value makes SqlClient send it
					' as an int.
					scCommand.CommandTimeout = 15

					' Build primary key parameters
					scCommand.Parameters.AddWithValue("@CreditID", intCreditID)

					' Build and open adapter
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						' Even with zero matching rows, Fill creates the "Credits" table and its
						' columns if they are missing, so callers should test the row count rather
						' than whether the table exists.
						sdaAdapter.Fill(dsDataSet, "Credits")
					End Using

				End Using
				scConnection.Close()

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)
		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method by primary key in sorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="intCreditID"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intCreditID As Integer)

		' The sort string is validated and appended after the CreditID filter even though that
		' filter already narrows the result; a bad sort string still makes the call fail.
		Try

			' Initialise all parameters
			Dim strSqlText As String = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits] " _
			& "WHERE [CreditID] = @CreditID" _
			& " ORDER BY " & OrderByClause(strOrderBy)

			' Initialize connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Initialize command
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlText, scConnection)
					scCommand.CommandTimeout = 15

					' Build primary key parameters
					scCommand.Parameters.AddWithValue("@CreditID", intCreditID)

					' Build and open adapter
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "Credits")
					End Using

				End Using
				scConnection.Close()

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)
		End Try

	End Sub


	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in unsorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		' From here on, the overloads use the caller's SqlConnection and never open or close it
		' themselves. SqlDataAdapter.Fill opens a closed connection just for the call and closes
		' it again, but leaves an already open one open, so the caller owns the connection's
		' lifetime.
		Try

			' Initialise parameters
			Dim strSqlText As String

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Initialize command
			Using scCommand As New SqlCommand(strSqlText, scConnection)
				' Only the command and the adapter are disposed at the end; scConnection is not,
				' so the caller can keep using it. Passing Nothing as the connection is not
				' checked here; it fails when Fill runs and arrives wrapped in the
				' ApplicationException.
				scCommand.CommandTimeout = 15

				' Build and open adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' If the caller's connection has an open local transaction, this command
					' carries none and SqlClient refuses to run it. That case needs the overload
					' that takes a SqlTransaction.
					sdaAdapter.Fill(dsDataSet, "Credits")
				End Using

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in sorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		' This is the sorted counterpart of the caller-connection Fill. The sort is validated
		' while the SQL text is built, before the connection is touched.
		Try

			' Initialise parameters
			Dim strSqlText As String

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits] ORDER BY " & OrderByClause(strOrderBy)

			' Initialize command
			Using scCommand As New SqlCommand(strSqlText, scConnection)
				scCommand.CommandTimeout = 15

				' Build and open adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' Fill opens the caller's connection only if it is closed, and restores that
					' state when it finishes.
					sdaAdapter.Fill(dsDataSet, "Credits")
				End Using

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in unsorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection"></param>
	''' <param name="aspParams"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' Builds the WHERE clause from the parameters exactly as the own-connection overload does,
		' then runs it on the caller's connection.
		Try

			' Initialise parameters
			Dim strSqlText As String
			Dim spParam As SqlParameter
			Dim strClauseParams As New List(Of String)

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Add the parameter clauses to the command
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					spParam.ParameterName)
				End If

				strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
				spParam.ParameterName)

			Next

			If strClauseParams.Count > 0 Then
				strSqlText &= " WHERE " & Join(strClauseParams.ToArray(), " AND ")
			End If

			' Initialize command
			Using scCommand As New SqlCommand(strSqlText, scConnection)
				scCommand.CommandTimeout = 15
				' The parameters join this command's collection, so the rule about fresh
				' SqlParameter instances per call applies here too.
				scCommand.Parameters.AddRange(aspParams)

				' Build and open adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Credits")
				End Using

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in sorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection"></param>
	''' <param name="aspParams"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' Parameter clauses come first and the validated ORDER BY last, then the query runs on the
		' caller's connection.
		Try

			' Initialise parameters
			Dim strSqlText As String
			Dim spParam As SqlParameter
			Dim strClauseParams As New List(Of String)

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Add the parameter clauses to the command
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					spParam.ParameterName)
				End If

				strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
				spParam.ParameterName)

			Next

			If strClauseParams.Count > 0 Then
				strSqlText &= " WHERE " & Join(strClauseParams.ToArray(), " AND ")
			End If

			' A failure in OrderByClause stops the call before the caller's connection is used.
			strSqlText &= " ORDER BY " & OrderByClause(strOrderBy)

			' Initialize command
			Using scCommand As New SqlCommand(strSqlText, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				' Build and open adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Credits")
				End Using

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in unsorted order, with LIKE clause
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection"></param>
	''' <param name="aspParams"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' This is the caller-connection form of FillLike: String values become LIKE patterns and
		' other values equality tests.
		Try

			' Initialise parameters
			Dim strSqlText As String
			Dim spParam As SqlParameter
			Dim strClauseParams As New List(Of String)

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Add the parameter clauses to the command
			For Each spParam In aspParams

				' Parameter name must start with a '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					spParam.ParameterName)
				End If

				' Check param type
				If TypeOf spParam.Value Is String Then
					' As in FillLike, a String value must carry its own wildcards to match more
					' than the exact text.
					strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
					spParam.ParameterName)
				Else
					strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
				End If

			Next

			If strClauseParams.Count > 0 Then
				strSqlText &= " WHERE " & Join(strClauseParams.ToArray(), " AND ")
			End If

			' Initialize command
			Using scCommand As New SqlCommand(strSqlText, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				' Build and open adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Credits")
				End Using

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in sorted order, with LIKE clause
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection"></param>
	''' <param name="aspParams"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' This is the caller-connection form of FillLikeSort: LIKE-or-equals clauses, then the
		' validated ORDER BY.
		Try

			' Initialise parameters
			Dim strSqlText As String
			Dim spParam As SqlParameter
			Dim strClauseParams As New List(Of String)

			strSqlText = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Add the parameter clauses to the command
			For Each spParam In aspParams

				' Parameter name must start with a '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					spParam.ParameterName)
				End If

				' Check param type
				If TypeOf spParam.Value Is String Then
					strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
					spParam.ParameterName)
				Else
					strClauseParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
				End If

			Next

			If strClauseParams.Count > 0 Then
				strSqlText &= " WHERE " & Join(strClauseParams.ToArray(), " AND ")
			End If

			' Appended after the WHERE clause, which may be absent when no parameters are given.
			strSqlText &= " ORDER BY " & OrderByClause(strOrderBy)

			' Initialize command
			Using scCommand As New SqlCommand(strSqlText, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				' Build and open adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Credits")
				End Using

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method by primary key in unsorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection"></param>
	''' <param name="intCreditID"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intCreditID As Integer)

		' Looks up rows by CreditID on the caller's connection, with the connection state left as
		' the caller set it.
		Try

			' Initialise all parameters
			Dim strSqlText As String = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits] " _
			& "WHERE [CreditID] = @CreditID"

			' Initialize command
			Using scCommand As New SqlCommand(strSqlText, scConnection)
				' The CreditID value goes in as a parameter rather than into the text, so the SQL
				' string is identical for every ID.
				scCommand.CommandTimeout = 15

				' Build primary key parameters
				scCommand.Parameters.AddWithValue("@CreditID", intCreditID)

				' Build and open adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Credits")
				End Using

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)
		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method by primary key in sorted order
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection"></param>
	''' <param name="intCreditID"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intCreditID As Integer)

		' Validates the sort and appends it after the CreditID filter, then runs the query on the
		' caller's connection.
		Try

			' Initialise all parameters
			Dim strSqlText As String = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits] " _
			& "WHERE [CreditID] = @CreditID" _
			& " ORDER BY " & OrderByClause(strOrderBy)

			' Initialize command
			Using scCommand As New SqlCommand(strSqlText, scConnection)
				' The timeout applies only to this command; it does not change the caller's
				' connection.
				scCommand.CommandTimeout = 15

				' Build primary key parameters
				scCommand.Parameters.AddWithValue("@CreditID", intCreditID)

				' Build and open adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Credits")
				End Using

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)
		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Overload for Fill method in unsorted order, within a transaction
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		' The command is built with stTransaction so that it runs inside the caller's pending
		' local transaction. SqlClient requires this whenever the connection has such a
		' transaction open, and it also requires the transaction to belong to scConnection. The
		' read therefore sees that transaction's own uncommitted changes to Credits.
		Try

			' Initialise all parameters
			Dim strSqlText As String = "" _
			& "SELECT " _
			& "[CreditID], " _
			& "[CustomerID], " _
			& "[RequestedDate], " _
			& "[CustomerReference], " _
			& "[OrderID], " _
			& "[CreditReasonID], " _
			& "[Comment], " _
			& "[Imported], " _
			& "[CompanyID], " _
			& "[CreditApproved], " _
			& "[ApprovedByID] " _
			& "FROM [Credits]"

			' Initialize command
			Using scCommand As New SqlCommand(strSqlText, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				' Build and open adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' Nothing is committed or rolled back here, so the caller still decides the
					' transaction's outcome after the rows are loaded.
					sdaAdapter.Fill(dsDataSet, "Credits")
				End Using

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch exAll As Exception

			Throw New ApplicationException("clsRalbetoDbCredits.Fill: Error retrieving data from table ""Credits"": " & _
			exAll.Message, exAll)
		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''		Checks that a sort expression only names columns of the Credits table,
	'''		each optionally followed by ASC or DESC
	''' </summary>
	''' <param name="strOrderBy"></param>
	''' --------------------------------------------------------------------------------
	Private Shared Function OrderByClause(ByVal strOrderBy As String) As String

		' The allowed names are exactly the eleven columns of the SELECT list, so a sort can refer
		' only to columns the query returns.
		Dim astrColumns() As String = {"CreditID", "CustomerID", "RequestedDate", "CustomerReference", "OrderID", _
		"CreditReasonID", "Comment", "Imported", "CompanyID", "CreditApproved", "ApprovedByID"}

		' Nothing is refused with its own message. An empty string gets past this check but fails
		' below, because its single term has no column name.
		If strOrderBy Is Nothing Then
			Throw New ApplicationException("Sort expression missing.")
		End If

		' Each comma-separated term is checked on its own. For example, "CustomerID DESC,
		' [RequestedDate]" gives the terms "CustomerID DESC" and " [RequestedDate]", and a
		' trailing comma yields an empty term, which is rejected.
		For Each strTerm As String In strOrderBy.Split(","c)

			' Splitting on spaces, tabs and line breaks, with empty entries removed, tolerates any
			' amount of whitespace, so " CustomerID   DESC " becomes exactly two parts.
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
			StringSplitOptions.RemoveEmptyEntries)
			' A blank term has no parts. Its column name becomes empty, which fails the lookup
			' below, so the whole expression is rejected.
			Dim strColumn As String = If(astrParts.Length > 0, astrParts(0), "")

			' One pair of square brackets is stripped for the lookup only, so "[RequestedDate]" is
			' checked as RequestedDate. "[]" becomes empty and fails, and a lone "[" is left as it
			' is and fails.
			If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If

			' A term is rejected when it has more than two parts, when its column is not in the
			' list, or when its second part is anything but ASC or DESC. Column names and keywords
			' are compared ignoring case, so "creditid asc" passes, while "OrderID DESC NULLS"
			' fails on the part count.
			If astrParts.Length > 2 _
			OrElse Not Array.Exists(astrColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase)) _
			OrElse (astrParts.Length = 2 AndAlso _
			Not String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
			Not String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
				' The message quotes the entire expression, not just the failing term.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

		Next

		' The caller's string is returned unchanged rather than rebuilt from the checked parts, so
		' its brackets, case and whitespace go into the SQL exactly as given.
		Return strOrderBy

	End Function


#End Region

End Class
