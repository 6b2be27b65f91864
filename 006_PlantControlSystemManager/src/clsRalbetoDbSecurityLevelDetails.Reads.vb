' Reads rows of the SecurityLevelDetails table through SqlClient and returns them as the typed
' row, table or data set classes clsRalbetoDrSecurityLevelDetails,
' clsRalbetoDtSecurityLevelDetails and clsRalbetoDsSecurityLevelDetails. Every method follows the
' same path: build a SELECT of the three columns, optionally add a WHERE clause and an ORDER BY
' passed through CheckOrderBy, open a fresh connection from
' modGlobals.Connection.RalbetoConnectionString, run the command with a 15 second timeout, and
' fill a new typed container through a SqlDataAdapter. No state is kept between calls, so the
' methods can be called in any order. Failures other than a thread abort come back as
' ApplicationException, with the original exception kept as the inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevelDetails

#Region "Get data from SecurityLevelDetails Table"
	''' <summary>
	''' Fills a clsRalbetoDrSecurityLevelDetails object with values from the first
	''' row returned by a SqlCommand that queries table SecurityLevelDetails
	''' </summary>
	''' <returns>A clsRalbetoDrSecurityLevelDetails object filled with data</returns>
	''' <remarks>
	''' This function returns the first row of the table matching the specified
	''' criteria; other rows are ignored.
	''' </remarks>
	Friend Shared Function GetDataRow() As clsRalbetoDrSecurityLevelDetails
		' Stays Nothing when the query returns no rows, so callers get Nothing rather than an
		' exception for a missing record and must check for it.
		Dim drSecurityLevelDetails As clsRalbetoDrSecurityLevelDetails = Nothing

		Try
			' Create SQL command
			Dim strSql As String
			' There is no WHERE or ORDER BY here. The row returned is whichever one the server
			' yields first, and SQL guarantees no order without ORDER BY, so with several rows in
			' the table the result may differ between calls.
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]"

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Each call opens its own connection. Under SqlClient's default pooling this
				' reuses a pooled physical connection instead of holding one open across calls.
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					' The timeout is in seconds. A query running longer raises a SqlException,
					' which the catch below wraps.
					cmdQuery.CommandTimeout = 15

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						Using tblSecurityLevelDetails_ As New clsRalbetoDtSecurityLevelDetails
							' Fill uses the connection that is already open and leaves it open
							' afterwards. Rows land in the typed table so they can be cast to the
							' typed row class below.
							daQuery.Fill(tblSecurityLevelDetails_)
							If tblSecurityLevelDetails_.Rows.Count > 0 Then
								' Only the first row is kept. The cast relies on the typed table
								' creating rows of type clsRalbetoDrSecurityLevelDetails; a
								' mismatch would throw InvalidCastException, which the catch
								' wraps.
								drSecurityLevelDetails = CType(tblSecurityLevelDetails_.Rows(0), clsRalbetoDrSecurityLevelDetails)
							End If
						End Using
					End Using
				End Using

				' On the normal path, closing here returns the connection to the pool. The
				' enclosing Using still disposes it when an exception skips this line.
				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so it is not reported as an ordinary data
			' error.
			Throw
		Catch exp As Exception
			' The new message names the method and the table and appends the original message. The
			' original exception stays available as InnerException, with its stack trace and SQL
			' error details.
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return drSecurityLevelDetails
	End Function

	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSecurityLevelDetails
		Dim drSecurityLevelDetails As clsRalbetoDrSecurityLevelDetails = Nothing

		Try
			' Create WHERE clause
			Dim aryWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				' A name without a leading '@' is rejected before any SQL is built or any
				' connection is opened. That ApplicationException is raised inside the Try, so the
				' catch below wraps it a second time with the method prefix.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Trim removes '@' from both ends of the name, so "@SecurityLevelID" yields
					' "[SecurityLevelID] = @SecurityLevelID". The placeholder keeps the full name
					' so it binds to that same parameter.
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Create SQL command
			Dim strSql As String
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]"
			' With an empty array the list stays empty and no WHERE is added. With
			' @SecurityLevelID and @SecurityLevelForm, the text becomes "... WHERE
			' [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm",
			' in the order the caller passed them.
			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					' The caller's own SqlParameter objects are attached to this command and carry
					' their values and types into the query. The placeholders built above bind to
					' them by name.
					cmdQuery.Parameters.AddRange(aspParams)

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						Using tblSecurityLevelDetails_ As New clsRalbetoDtSecurityLevelDetails
							daQuery.Fill(tblSecurityLevelDetails_)
							' Without an ORDER BY, the first matching row is whichever the server
							' returns first; any other matches are dropped.
							If tblSecurityLevelDetails_.Rows.Count > 0 Then
								drSecurityLevelDetails = CType(tblSecurityLevelDetails_.Rows(0), clsRalbetoDrSecurityLevelDetails)
							End If
						End Using
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return drSecurityLevelDetails
	End Function

	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSecurityLevelDetails
		Dim drSecurityLevelDetails As clsRalbetoDrSecurityLevelDetails = Nothing

		Try
			' Create WHERE clause
			Dim aryWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				' Names are checked one by one in array order. An invalid name after valid ones
				' still aborts the whole call before the query runs.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					' The test is on the runtime type of Value, not on SqlDbType. A parameter
					' declared as NVarChar but holding an Integer therefore falls through to the =
					' branch.
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Numbers, booleans, dates and null values take this branch. For example,
					' @SecurityLevelID = 3 gives "[SecurityLevelID] = @SecurityLevelID".
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Create SQL command
			Dim strSql As String
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]"
			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					' SqlClient refuses a SqlParameter that already belongs to another command's
					' parameter collection, so each call needs parameter objects that are not
					' attached elsewhere.
					cmdQuery.Parameters.AddRange(aspParams)

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						Using tblSecurityLevelDetails_ As New clsRalbetoDtSecurityLevelDetails
							daQuery.Fill(tblSecurityLevelDetails_)
							If tblSecurityLevelDetails_.Rows.Count > 0 Then
								drSecurityLevelDetails = CType(tblSecurityLevelDetails_.Rows(0), clsRalbetoDrSecurityLevelDetails)
							End If
						End Using
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return drSecurityLevelDetails
	End Function

	''' <summary>
	''' Returns the first row whose three columns exactly equal the given values. The values are
	''' bound as parameters named after the columns, and the three conditions are joined with AND.
	''' </summary>
	Friend Shared Function GetDataRow( _
		ByVal intSecurityLevelID As Integer, _
		ByVal strSecurityLevelForm As String, _
		ByVal strSecurityLevelFieldsEnabled As String _
	) As clsRalbetoDrSecurityLevelDetails
		Dim drSecurityLevelDetails As clsRalbetoDrSecurityLevelDetails = Nothing

		Try
			' Create SQL command
			Dim strSql As String
			' The WHERE clause is fixed text, so only the values vary. The three placeholders must
			' keep the names that AddWithValue uses below.
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]" & _
				" WHERE [SecurityLevelID] = @SecurityLevelID" & _
					" AND [SecurityLevelForm] = @SecurityLevelForm" & _
					" AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					' Create SQL parameters
					cmdQuery.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
					' AddWithValue infers NVarChar from a String argument. A Nothing string leaves
					' the parameter without a value, which the server rejects as not supplied, so
					' the call ends in ApplicationException instead of matching NULL columns.
					cmdQuery.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
					cmdQuery.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						Using tblSecurityLevelDetails_ As New clsRalbetoDtSecurityLevelDetails
							daQuery.Fill(tblSecurityLevelDetails_)
							If tblSecurityLevelDetails_.Rows.Count > 0 Then
								drSecurityLevelDetails = CType(tblSecurityLevelDetails_.Rows(0), clsRalbetoDrSecurityLevelDetails)
							End If
						End Using
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return drSecurityLevelDetails
	End Function
#End Region

#Region "Get data table from SecurityLevelDetails Table"
	''' <summary>
	''' Fills a clsRalbetoDtSecurityLevelDetails object with values from the rows returned
	''' by a SqlCommand that queries table SecurityLevelDetails
	''' </summary>
	''' <returns>A clsRalbetoDtSecurityLevelDetails object filled with data</returns>
	''' <remarks>This function returns all rows of the table</remarks>
	Friend Shared Function GetDataTable() As clsRalbetoDtSecurityLevelDetails
		' Declared without a value. Every path that reaches the Return has assigned it, because
		' failures leave through the Throw in the catch blocks.
		Dim tblSecurityLevelDetails As clsRalbetoDtSecurityLevelDetails

		Try
			' Create SQL command
			Dim strSql As String
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]"

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						tblSecurityLevelDetails = New clsRalbetoDtSecurityLevelDetails
						' Unlike the row methods, the table is not wrapped in a Using because it
						' is the return value, and the caller owns it. An empty
						' SecurityLevelDetails table yields an empty table, not Nothing.
						daQuery.Fill(tblSecurityLevelDetails)
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return tblSecurityLevelDetails
	End Function

	''' <summary>
	''' Returns all rows sorted by strOrderBy. The sort text is passed through CheckOrderBy and
	''' concatenated into the SQL text, because column names in ORDER BY cannot be supplied as
	''' parameter values.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) _
		As clsRalbetoDtSecurityLevelDetails
		Dim tblSecurityLevelDetails As clsRalbetoDtSecurityLevelDetails

		Try
			' Create SQL command
			Dim strSql As String
			' CheckOrderBy runs inside the Try while the SQL is built, so anything it throws is
			' wrapped like a query error. The ORDER BY must stay at the end of the statement.
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]" & _
				" ORDER BY " & CheckOrderBy(strOrderBy)

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						tblSecurityLevelDetails = New clsRalbetoDtSecurityLevelDetails
						daQuery.Fill(tblSecurityLevelDetails)
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return tblSecurityLevelDetails
	End Function

	''' <summary>
	''' Returns all rows whose columns equal the given parameters. The WHERE building and the '@'
	''' rule are the same as in GetDataRow, and an empty array returns the whole table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) _
		As clsRalbetoDtSecurityLevelDetails
		Dim tblSecurityLevelDetails As clsRalbetoDtSecurityLevelDetails

		Try
			' Create WHERE clause
			Dim aryWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Create SQL command
			Dim strSql As String
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]"
			' The WHERE is added only when at least one parameter was passed, so "WHERE" never
			' appears without a condition after it.
			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					cmdQuery.Parameters.AddRange(aspParams)

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						tblSecurityLevelDetails = New clsRalbetoDtSecurityLevelDetails
						' All matching rows are loaded, not just the first, in whatever order the
						' server returns them.
						daQuery.Fill(tblSecurityLevelDetails)
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return tblSecurityLevelDetails
	End Function

	''' <summary>
	''' Combines the equality filter of the parameter overload with the sort of GetDataTableSort.
	''' The first argument is the sort text, and every argument after it is a filter parameter.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
		As clsRalbetoDtSecurityLevelDetails
		Dim tblSecurityLevelDetails As clsRalbetoDtSecurityLevelDetails

		Try
			' Create WHERE clause
			Dim aryWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Create SQL command
			Dim strSql As String
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]"
			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If
			' The ORDER BY is appended after the optional WHERE, so the statement stays valid with
			' no parameters: "SELECT ... FROM [SecurityLevelDetails] ORDER BY ..." followed by the
			' CheckOrderBy result.
			strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					cmdQuery.Parameters.AddRange(aspParams)

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						tblSecurityLevelDetails = New clsRalbetoDtSecurityLevelDetails
						daQuery.Fill(tblSecurityLevelDetails)
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return tblSecurityLevelDetails
	End Function

	''' <summary>
	''' Returns all rows that match the parameters, using LIKE for string values and = for
	''' everything else, as GetDataRowLike does. An empty array returns every row.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) _
		As clsRalbetoDtSecurityLevelDetails
		Dim tblSecurityLevelDetails As clsRalbetoDtSecurityLevelDetails

		Try
			' Create WHERE clause
			Dim aryWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					' Wildcards come only from the value. A string without % or _, such as
					' "frmMain", matches just that text under LIKE, subject to the column's
					' collation, much as = would.
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Create SQL command
			Dim strSql As String
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]"
			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					cmdQuery.Parameters.AddRange(aspParams)

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						tblSecurityLevelDetails = New clsRalbetoDtSecurityLevelDetails
						daQuery.Fill(tblSecurityLevelDetails)
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return tblSecurityLevelDetails
	End Function

	''' <summary>
	''' Adds sorting to the LIKE filtering. The rows come back in the order set by
	''' CheckOrderBy(strOrderBy) rather than in the server's default order.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
		As clsRalbetoDtSecurityLevelDetails
		Dim tblSecurityLevelDetails As clsRalbetoDtSecurityLevelDetails

		Try
			' Create WHERE clause
			Dim aryWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Create SQL command
			Dim strSql As String
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]"
			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			End If
			' The ORDER BY follows the WHERE clause built from the LIKE and = conditions, and
			' still applies when no conditions were added.
			strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					cmdQuery.Parameters.AddRange(aspParams)

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						tblSecurityLevelDetails = New clsRalbetoDtSecurityLevelDetails
						daQuery.Fill(tblSecurityLevelDetails)
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return tblSecurityLevelDetails
	End Function

	''' <summary>
	''' Returns all rows that equal all three values. Nothing is sorted, so the row order is
	''' whatever the server returns.
	''' </summary>
	Friend Shared Function GetDataTable( _
		ByVal intSecurityLevelID As Integer, _
		ByVal strSecurityLevelForm As String, _
		ByVal strSecurityLevelFieldsEnabled As String _
	) As clsRalbetoDtSecurityLevelDetails
		Dim tblSecurityLevelDetails As clsRalbetoDtSecurityLevelDetails

		Try
			' Create SQL command
			Dim strSql As String
			' These placeholder names must match the AddWithValue names below. A mismatch makes
			' the server report an undeclared variable, which surfaces as ApplicationException.
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]" & _
				" WHERE [SecurityLevelID] = @SecurityLevelID" & _
					" AND [SecurityLevelForm] = @SecurityLevelForm" & _
					" AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					' Create SQL parameters
					cmdQuery.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
					cmdQuery.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
					cmdQuery.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						tblSecurityLevelDetails = New clsRalbetoDtSecurityLevelDetails
						daQuery.Fill(tblSecurityLevelDetails)
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return tblSecurityLevelDetails
	End Function

	''' <summary>
	''' The sorted counterpart of the three-value GetDataTable. The sort text comes first, before
	''' the three column values.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal intSecurityLevelID As Integer, _
		ByVal strSecurityLevelForm As String, _
		ByVal strSecurityLevelFieldsEnabled As String _
	) As clsRalbetoDtSecurityLevelDetails
		Dim tblSecurityLevelDetails As clsRalbetoDtSecurityLevelDetails

		Try
			' Create SQL command
			Dim strSql As String
			' The ORDER BY follows the fixed WHERE, giving "... AND [SecurityLevelFieldsEnabled] =
			' @SecurityLevelFieldsEnabled ORDER BY " plus the CheckOrderBy result.
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]" & _
				" WHERE [SecurityLevelID] = @SecurityLevelID" & _
					" AND [SecurityLevelForm] = @SecurityLevelForm" & _
					" AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled" & _
				" ORDER BY " & CheckOrderBy(strOrderBy)

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					' Create SQL parameters
					cmdQuery.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
					cmdQuery.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
					cmdQuery.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)

					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data table
						tblSecurityLevelDetails = New clsRalbetoDtSecurityLevelDetails
						daQuery.Fill(tblSecurityLevelDetails)
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return tblSecurityLevelDetails
	End Function
#End Region

#Region "Get data set from SecurityLevelDetails Table"
	''' <summary>
	''' Fills a new clsRalbetoDsSecurityLevelDetails with every row of the table. The caller owns the
	''' returned data set.
	''' </summary>
	Friend Shared Function GetDataSet() As clsRalbetoDsSecurityLevelDetails
		' Assigned only inside the adapter block. A failure before that point leaves through the
		' catch, so the Return never sees an unassigned value.
		Dim ds As clsRalbetoDsSecurityLevelDetails

		Try
			' Create SQL command
			Dim strSql As String
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]"

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data set
						ds = New clsRalbetoDsSecurityLevelDetails
						' Rows go into the data set table named "SecurityLevelDetails". If the
						' typed data set defines a table with that name, the adapter fills it;
						' otherwise the adapter creates one with that name.
						daQuery.Fill(ds, "SecurityLevelDetails")
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return ds
	End Function

	''' <summary>
	''' Works like GetDataSet, but the rows are sorted by strOrderBy after it passes through
	''' CheckOrderBy. The caller owns the returned data set.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) _
		As clsRalbetoDsSecurityLevelDetails
		Dim ds As clsRalbetoDsSecurityLevelDetails

		Try
			' Create SQL command
			Dim strSql As String
			strSql = _
				"SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]" & _
				" FROM [SecurityLevelDetails]" & _
				" ORDER BY " & CheckOrderBy(strOrderBy)

			' Open SQL connection
			Using conRALBETO As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				conRALBETO.Open()

				' Create SQL command
				Using cmdQuery As New SqlCommand(strSql, conRALBETO)
					cmdQuery.CommandTimeout = 15
					' Create SQL data adapter
					Using daQuery As New SqlDataAdapter(cmdQuery)
						' Create and fill data set
						ds = New clsRalbetoDsSecurityLevelDetails
						' Uses the same table name as GetDataSet, so callers find the rows under
						' "SecurityLevelDetails" whichever method filled the data set.
						daQuery.Fill(ds, "SecurityLevelDetails")
					End Using
				End Using

				conRALBETO.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & exp.Message, exp)
		End Try

		' Return output parameters
		Return ds
	End Function
#End Region

End Class
