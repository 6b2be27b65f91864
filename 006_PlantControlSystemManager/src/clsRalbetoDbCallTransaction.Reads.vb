' 17/03/2010

' Microsoft Visual Basic Class File
' Functionality to retrieve records from the database tables.

Partial Friend NotInheritable Class clsRalbetoDbCallTransaction

	''' <summary>
	''' Create a new instance of the <see cref="clsRalbetoDbCallTransaction.clsRalbetoDrCallTransaction"/> class.
	''' </summary>
	''' <param name="intCallTransactionID">CallTransactionID of record to return.</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDrCallTransaction object or null
	''' if the record does not exist.</returns>
	''' <remarks>When multiple records are returned by the SQL select statement, only the first one is
	''' populated.
	''' If records are not found a null value is returned.</remarks>
	Friend Shared Function GetDataRow(ByVal intCallTransactionID As Integer) As clsRalbetoDbCallTransaction.clsRalbetoDrCallTransaction

		' Stays Nothing when no row matches, and that is what the caller gets back instead of an
		' exception.
		Dim drReturn As clsRalbetoDbCallTransaction.clsRalbetoDrCallTransaction = Nothing
		' ThreadAbortException is caught ahead of the general handler so it is rethrown as it is
		' rather than wrapped. The runtime raises it again at the end of any catch block in any
		' case.
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"
			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Table to hold the record returned from the SELECT statement.
						Using dtCallTransaction As New clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction()
							' Fill Data Table.
							daCallTransaction.Fill(dtCallTransaction)
							' Make sure that we have a record to return.
							If dtCallTransaction.Rows.Count > 0 Then
								' If several rows come back only the first is kept. The statement
								' has no ORDER BY, so which row is first is left to the server.
								' The row is converted to the typed row class on assignment.
								drReturn = dtCallTransaction.Rows(0)
							End If
						End Using
					End Using
				End Using

				' This explicit Close runs only when the fill succeeds. The Using block closes the
				' connection on every path, including exceptions.
				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			' Every failure, including connection and timeout errors, is rethrown as
			' ApplicationException with the method name in the message and the original exception
			' kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataRow: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		' The return is outside the Try, so a value comes back only when no exception was thrown.
		Return drReturn
	End Function

	''' <summary>
	'''  Create a new instance of the clsRalbetoDtCallTransaction class
	''' </summary>
	''' <returns>Instance, populated with database values, of a clsRalbetoDtCallTransaction object.</returns>
	Friend Shared Function GetDataTable() As clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction

		' Reads the whole table with no filter. Every query here runs with a 15-second command
		' timeout, and the SqlException raised when it is exceeded is wrapped like any other
		' error.
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Table to hold the records returned from the SELECT statement.
						GetDataTable = New clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction()
						' Fill Data Table.
						daCallTransaction.Fill(GetDataTable)
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		' A query that matches nothing gives a typed table with no rows, not Nothing.
		Return GetDataTable
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDtCallTransaction class
	''' </summary>
	''' <param name="strOrderBy">ORDER BY string for results</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDtCallTransaction object.</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction

		' The sort string is checked while the statement is built, so an invalid one throws before
		' the connection is opened.
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction] ORDER BY " & GetSafeOrderBy(strOrderBy)
			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Table to hold the records returned from the SELECT statement.
						GetDataTableSort = New clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction()
						' Fill Data Table.
						daCallTransaction.Fill(GetDataTableSort)
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataTableSort
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDtCallTransaction class
	''' </summary>
	''' <param name="aspParams">Collection of SQL parameters for where clause 'AND' delimited.</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDtCallTransaction object.</returns>
	Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction

		' The same SqlParameter objects are named in the WHERE clause and also added to the
		' command. AddRange rejects a parameter already held by another command's collection, so
		' callers pass new parameter objects on each call.
		Dim alWhere As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Build select clause
			For Each spParam In aspParams
				' A name without a leading "@" would not match the placeholder written into the
				' WHERE clause. It is rejected before any connection is opened, and the general
				' handler below wraps this ApplicationException in another one.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The parameter name doubles as the column name, so "@EmployeeID" becomes
				' "[EmployeeID] = @EmployeeID". A name that is not a CallTransaction column makes
				' the server reject the query. Trim removes "@" from both ends of the name.
				alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
			Next
			' With no parameters no WHERE clause is added and every row is returned. Two
			' parameters give "WHERE [EmployeeID] = @EmployeeID AND [CallCompleted] =
			' @CallCompleted".
			If alWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddRange(aspParams)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Table to hold the records returned from the SELECT statement.
						GetDataTable = New clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction()
						' Fill Data Table.
						daCallTransaction.Fill(GetDataTable)
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataTable
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDtCallTransaction class
	''' </summary>
	''' <param name="strOrderBy">ORDER BY string for results</param>
	''' <param name="aspParams">Collection of SQL parameters for where clause 'AND' delimited.</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDtCallTransaction object.</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction

		' Parameter names become column names in the WHERE clause, and the sort string must pass
		' GetSafeOrderBy before any connection is opened.
		Dim alWhere As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Build select clause
			For Each spParam In aspParams
				' A name without a leading "@" is rejected before the statement is run.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
			Next
			If alWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' ORDER BY must follow the WHERE clause in SQL. The sort string is checked here while
			' the statement is built, before the connection is opened, so an invalid one fails
			' without a round trip to the server.
			strSql &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddRange(aspParams)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Table to hold the records returned from the SELECT statement.
						GetDataTableSort = New clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction()
						' Fill Data Table.
						daCallTransaction.Fill(GetDataTableSort)
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataTableSort
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDtCallTransaction class
	'''  Uses a LIKE comparison for strings and a equals for other values.
	'''  Also, passes given parameters as "AND" delimited values.
	''' </summary>
	''' <param name="aspParams">Collection of SQL parameters for where clause</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDtCallTransaction object.</returns>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction

		' Parameter names become column names in the WHERE clause, and no parameters means every
		' row is returned.
		Dim alWhere As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Build select clause
			For Each spParam In aspParams
				' A name without a leading "@" is rejected before the statement is run.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only a String value switches to LIKE. Wildcards such as "%" or "_" in the value
				' therefore take effect, and the caller must escape them to match them literally.
				' A string meant for an exact match still goes through LIKE. A value of Nothing or
				' of any other type, such as a number or date, is compared with "=".
				If TypeOf (spParam.Value) Is String Then
					alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
				Else
					alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
				End If
			Next
			If alWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddRange(aspParams)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Table to hold the records returned from the SELECT statement.
						GetDataTableLike = New clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction()
						' Fill Data Table.
						daCallTransaction.Fill(GetDataTableLike)
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataTableLike
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDtCallTransaction class
	'''  Uses a LIKE comparison for strings and a equals for other values.
	'''  Also, passes given parameters as "AND" delimited values.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY string for results</param>
	''' <param name="aspParams">Collection of SQL parameters for where clause</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDtCallTransaction object.</returns>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction

		' Parameter names become column names, and a String value switches the comparison for that
		' column to LIKE.
		Dim alWhere As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Build select clause
			For Each spParam In aspParams
				' A name without a leading "@" is rejected before the statement is run.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same rule as GetDataTableLike: a String value is compared with LIKE, so its
				' wildcards apply, and any other value is compared with "=".
				If TypeOf (spParam.Value) Is String Then
					alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
				Else
					alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
				End If
			Next
			If alWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' The sort string is checked before the connection is opened and is appended after the
			' WHERE clause.
			strSql &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddRange(aspParams)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Table to hold the records returned from the SELECT statement.
						GetDataTableLikeSort = New clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction()
						' Fill Data Table.
						daCallTransaction.Fill(GetDataTableLikeSort)
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataTableLikeSort
	End Function

	''' <summary>
	'''  Create a new instance of the clsRalbetoDtCallTransaction class
	''' </summary>
	''' <param name="intCallTransactionID">CallTransactionID of record to return.</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDtCallTransaction object.</returns>
	''' <remarks>If a matching record is not found, the table will be empty.</remarks>
	Friend Shared Function GetDataTable(ByVal intCallTransactionID As Integer) As clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction

		' Unlike GetDataRow, a missing record gives an empty table rather than Nothing.
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"
			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Table to hold the records returned from the SELECT statement.
						GetDataTable = New clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction()
						' Fill Data Table.
						daCallTransaction.Fill(GetDataTable)
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataTable
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDtCallTransaction class
	''' </summary>
	''' <param name="strOrderBy">ORDER BY string for results</param>
	''' <param name="intCallTransactionID">CallTransactionID of record to return.</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDtCallTransaction object.</returns>
	''' <remarks>If a matching record is not found, the table will be empty.</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intCallTransactionID As Integer) As clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction

		' The sort string must be valid even when filtering on one ID leaves nothing to sort. It
		' is checked before the connection is opened.
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID ORDER BY " & GetSafeOrderBy(strOrderBy)
			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Table to hold the records returned from the SELECT statement.
						GetDataTableSort = New clsRalbetoDbCallTransaction.clsRalbetoDtCallTransaction()
						' Fill Data Table.
						daCallTransaction.Fill(GetDataTableSort)
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataTableSort
	End Function

	''' <summary>
	'''  Create a new instance of the clsRalbetoDsCallTransaction class
	''' </summary>
	''' <returns>Instance, populated with database values, of a clsRalbetoDsCallTransaction object.</returns>
	Friend Shared Function GetDataSet() As clsRalbetoDsCallTransaction

		' Fill puts the rows into the data set's table named "CallTransaction". If the data set
		' has no table by that name, Fill creates a plain one instead, so the name must match the
		' table defined in clsRalbetoDsCallTransaction.
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Set to hold the records returned from the SELECT statement.
						GetDataSet = New clsRalbetoDsCallTransaction
						' Fill Data Set.
						daCallTransaction.Fill(GetDataSet, "CallTransaction")
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		' An empty result still returns the data set, with no rows in its "CallTransaction" table.
		Return GetDataSet
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDsCallTransaction class
	''' </summary>
	''' <param name="strOrderBy">ORDER BY string for results</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDsCallTransaction object.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsCallTransaction

		' The sort string is checked while the statement is built, so an invalid one throws before
		' the connection is opened.
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction] ORDER BY " & GetSafeOrderBy(strOrderBy)
			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Set to hold the records returned from the SELECT statement.
						GetDataSetSort = New clsRalbetoDsCallTransaction
						' Fill Data Set.
						daCallTransaction.Fill(GetDataSetSort, "CallTransaction")
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataSetSort
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDsCallTransaction class
	''' </summary>
	''' <param name="aspParams">Collection of SQL parameters for where clause 'AND' delimited.</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDsCallTransaction object.</returns>
	Friend Shared Function GetDataSet(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCallTransaction

		' Parameter names become column names in the WHERE clause, as in GetDataTable, and no
		' parameters means every row is returned.
		Dim alWhere As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Build select clause
			For Each spParam In aspParams
				' A name without a leading "@" is rejected before the statement is run.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' "@CompanyContactID" becomes "[CompanyContactID] = @CompanyContactID", so each
				' parameter name must be a CallTransaction column.
				alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
			Next
			If alWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddRange(aspParams)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Set to hold the records returned from the SELECT statement.
						GetDataSet = New clsRalbetoDsCallTransaction
						' Fill Data Set.
						daCallTransaction.Fill(GetDataSet, "CallTransaction")
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataSet
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDsCallTransaction class
	''' </summary>
	''' <param name="strOrderBy">ORDER BY string for results</param>
	''' <param name="aspParams">Collection of SQL parameters for where clause 'AND' delimited.</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDsCallTransaction object.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsRalbetoDsCallTransaction

		' Parameter names become column names in the WHERE clause, and the sort string must pass
		' GetSafeOrderBy.
		Dim alWhere As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Build select clause
			For Each spParam In aspParams
				' A name without a leading "@" is rejected before the statement is run.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
			Next
			If alWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' The sort string is checked before the connection is opened and is appended after the
			' WHERE clause.
			strSql &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddRange(aspParams)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Set to hold the records returned from the SELECT statement.
						GetDataSetSort = New clsRalbetoDsCallTransaction
						' Fill Data Set.
						daCallTransaction.Fill(GetDataSetSort, "CallTransaction")
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataSetSort
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDsCallTransaction class
	'''  Uses a LIKE comparison for strings and a equals for other values.
	'''  Also, passes given parameters as "AND" delimited values.
	''' </summary>
	''' <param name="aspParams">Collection of SQL parameters for where clause</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDsCallTransaction object.</returns>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCallTransaction

		' A String value is compared with LIKE and any other value with "=". Parameter names must
		' be CallTransaction columns.
		Dim alWhere As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Build select clause
			For Each spParam In aspParams
				' A name without a leading "@" is rejected before the statement is run.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same rule as GetDataTableLike: a String value is compared with LIKE and any
				' other value with "=".
				If TypeOf (spParam.Value) Is String Then
					alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
				Else
					alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
				End If
			Next
			If alWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddRange(aspParams)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Set to hold the records returned from the SELECT statement.
						GetDataSetLike = New clsRalbetoDsCallTransaction
						' Fill Data Set.
						daCallTransaction.Fill(GetDataSetLike, "CallTransaction")
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataSetLike
	End Function
	''' <summary>
	'''  Create a new instance of the clsRalbetoDsCallTransaction class
	'''  Uses a LIKE comparison for strings and a equals for other values.
	'''  Also, passes given parameters as "AND" delimited values.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY string for results</param>
	''' <param name="aspParams">Collection of SQL parameters for where clause</param>
	''' <returns>Instance, populated with database values, of a clsRalbetoDsCallTransaction object.</returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsRalbetoDsCallTransaction

		' A String value is compared with LIKE and any other value with "=". The sort string must
		' pass GetSafeOrderBy.
		Dim alWhere As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Try
			' Define SQL statement
			Dim strSql As String = "SELECT" _
				& " [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" _
				& " FROM [CallTransaction]"
			' Build select clause
			For Each spParam In aspParams
				' A name without a leading "@" is rejected before the statement is run.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same rule as GetDataTableLike: a String value is compared with LIKE and any
				' other value with "=".
				If TypeOf (spParam.Value) Is String Then
					alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
				Else
					alWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
				End If
			Next
			If alWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' The sort string is checked before the connection is opened and is appended after the
			' WHERE clause.
			strSql &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

			' Create Connection object
			Using cnCallTransaction As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' Open the connection.
				cnCallTransaction.Open()

				' Create command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnCallTransaction)
					' Set the Command timeout.
					cmdSelect.CommandTimeout = 15

					' Add parameters.
					cmdSelect.Parameters.AddRange(aspParams)
					' Create Data Adapter. 
					Using daCallTransaction As New SqlClient.SqlDataAdapter(cmdSelect)
						' Define Data Set to hold the records returned from the SELECT statement.
						GetDataSetLikeSort = New clsRalbetoDsCallTransaction
						' Fill Data Set.
						daCallTransaction.Fill(GetDataSetLikeSort, "CallTransaction")
					End Using
				End Using

				cnCallTransaction.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Do not log thread abort exceptions
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
		End Try
		Return GetDataSetLikeSort
	End Function

	''' <summary>
	'''  Checks that an ORDER BY string only names columns of the CallTransaction table,
	'''  each optionally followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY string for results</param>
	''' <returns>The ORDER BY string, unchanged.</returns>
	Private Shared Function GetSafeOrderBy(ByVal strOrderBy As String) As String
		' Nothing or "" throws here rather than leaving "ORDER BY " with nothing after it, which
		' the server would reject. Callers that want no sorting use the methods without the Sort
		' suffix. Callers raise this ArgumentException inside their own Try, so it reaches them
		' wrapped in an ApplicationException.
		If String.IsNullOrEmpty(strOrderBy) Then
			Throw New ArgumentException("ORDER BY string is empty.")
		End If
		' Items are checked one at a time, so a single bad item rejects the whole string.
		For Each strItem As String In strOrderBy.Split(","c)
			' Each comma-separated item must name one column of CallTransaction, with or without
			' brackets, optionally followed by ASC or DESC, and case is ignored. For example
			' "CallDate DESC, [EmployeeID]" passes, but "CallDate DESC," fails because the empty
			' item after the trailing comma names no column. Only this check stands between the
			' caller's text and the SQL statement, so a column added to the SELECT lists must be
			' added here before it can be sorted on.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strItem, "^\s*\[?(CallTransactionID|CallDate|CallCompleted|CallNote|CallOrder|EmployeeID|CompanyContactID)\]?(\s+(ASC|DESC))?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
				Throw New ArgumentException("Invalid ORDER BY string: " & strOrderBy)
			End If
		Next
		' The string is returned as given, not rebuilt, so its spacing, brackets and casing reach
		' the SQL unchanged.
		Return strOrderBy
	End Function

End Class
