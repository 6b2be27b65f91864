Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCallTransaction

#Region " Dataset Methods "

	''' <summary>
	''' Opens and closes its own connection and returns a new typed dataset holding every row whose
	''' CallTransactionID matches.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal intCallTransactionID As Integer) As clsRalbetoDsCallTransaction

		Try

			' Build the select statement
			Dim strSelect As String = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Execute select to current SqlDataReader
				Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
					' The timeout is in seconds, half the 30-second default. A query that runs
					' longer raises a SqlException, which is rethrown as an ApplicationException.
					cmdSelect.CommandTimeout = 15
					cmdSelect.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

					Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						' Fill the data set
						GetDataSet = New clsRalbetoDsCallTransaction()
						' The name must match the typed dataset's table. A different name would
						' make Fill add a new untyped table and leave the typed one empty. When no
						' row has this ID, the dataset comes back with an empty table, not
						' Nothing.
						adpSelect.Fill(GetDataSet, "CallTransaction")

					End Using

				End Using

				' The Using block also closes the connection when an exception is thrown; this
				' explicit call only runs on success.
				scConnection.Close()

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so the general handler below does not
			' wrap it. The runtime would re-raise it at the end of any catch block in any case.
			Throw

		Catch excpError As Exception
			' The original exception is kept as InnerException and its message is repeated here.
			' Callers catching ApplicationException can still reach the SqlException details.
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

	''' <summary>
	''' strOrderBy is appended to the statement as raw text, not as a parameter, so it must be a
	''' valid ORDER BY list such as "[CallDate] DESC, [CallOrder]". An empty string leaves the
	''' rows unsorted. Sorting only orders rows that share the given CallTransactionID.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intCallTransactionID As Integer) As clsRalbetoDsCallTransaction

		Try

			' Build the select statement
			Dim strSelect As String = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID ORDER BY " + OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Execute select to current SqlDataReader
				Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
					cmdSelect.CommandTimeout = 15
					cmdSelect.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

					Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						' Fill the data set
						GetDataSetSort = New clsRalbetoDsCallTransaction()
						adpSelect.Fill(GetDataSetSort, "CallTransaction")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataSet: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function


	''' <summary>
	''' Same query as GetDataSet. It returns a dataset rather than a single row, with an empty table
	''' when the ID is not found.
	''' </summary>
	Friend Shared Function GetRecord(ByVal intCallTransactionID As Integer) As clsRalbetoDsCallTransaction

		Try

			' Build the select statement
			Dim strSelect As String = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Execute select to current SqlDataReader
				Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
					cmdSelect.CommandTimeout = 15
					cmdSelect.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

					Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						' Fill the data set
						GetRecord = New clsRalbetoDsCallTransaction()
						adpSelect.Fill(GetRecord, "CallTransaction")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetRecord: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

	''' <summary>
	''' Retrieve a collection of records using the passed parameters for the WHERE clause.
	''' </summary>
	''' <param name="aspParams">An array of SqlParameters containing the field values to match in the WHERE clause.</param>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCallTransaction

		Try

			Dim strSelect As String
			Dim aList As List(Of String) = New List(Of String)

			' Build the select statement
			strSelect = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Add passed parameters to select statement
			Dim spParam As SqlClient.SqlParameter
			' Each parameter name without its "@" is used as the column name, so "@EmployeeID"
			' with value 7 adds "[EmployeeID] = @EmployeeID". Trim strips "@" from both ends, so
			' "@@EmployeeID" names the same column. Several parameters are joined with AND;
			' passing none leaves out the WHERE clause and reads the whole table.
			For Each spParam In aspParams
				' A name without a leading "@" is rejected before any connection opens. The
				' general catch below then wraps this exception in a second ApplicationException,
				' so this text ends up inside the outer message.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				Else
					' Add to list of WHERE criteria
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next

			' Add any WHERE criteria to select statement
			If aList.Count > 0 Then
				strSelect += " WHERE " + Join(aList.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Execute select to current SqlDataReader
				Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
					cmdSelect.CommandTimeout = 15
					' A SqlParameter can belong to only one parameter collection at a time, and
					' disposing the command does not release it. Callers must therefore pass new
					' SqlParameter objects on every call. Reusing one from an earlier call raises
					' an ArgumentException, which comes back wrapped in an ApplicationException.
					cmdSelect.Parameters.AddRange(aspParams)

					Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						' Fill the data set
						GetRecord = New clsRalbetoDsCallTransaction()
						adpSelect.Fill(GetRecord, "CallTransaction")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetRecord: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

	''' <summary>
	''' Retrieve a collection of records using the passed parameters for the WHERE clause.
	''' Use partial field values for strings with LIKE.
	''' </summary>
	''' <param name="aspParams">An array of SqlParameters containing the field values to match in the WHERE clause.</param>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCallTransaction

		Try

			Dim strSelect As String
			Dim aList As List(Of String) = New List(Of String)

			' Build the select statement
			strSelect = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Add passed parameters to select statement
			Dim spParam As SqlParameter
			' Column names come from the parameter names in the same way as the exact-match
			' lookup. Only the operator depends on the value's type.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				Else
					' Add to list of WHERE criteria
					If TypeOf spParam.Value Is String Then
						' For example, "@CallNote" with value "%late%" adds "[CallNote] LIKE
						' @CallNote".
						aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
					Else
						aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
					End If
				End If
			Next

			' Add any WHERE criteria to select statement
			If aList.Count > 0 Then
				strSelect += " WHERE " + Join(aList.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Execute select to current SqlDataReader
				Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
					cmdSelect.CommandTimeout = 15
					cmdSelect.Parameters.AddRange(aspParams)

					Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						' Fill the data set
						GetRecordLike = New clsRalbetoDsCallTransaction()
						adpSelect.Fill(GetRecordLike, "CallTransaction")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetRecord: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

#End Region

#Region " DataRow Methods "

	''' <summary>
	''' Fill opens the connection if it is closed and closes it again afterwards, but leaves an
	''' already open connection open, so the caller owns its lifetime. With no WHERE or ORDER BY,
	''' the row returned is whichever the server sends first, which may differ between calls.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrCallTransaction

		Dim drReturn As clsRalbetoDrCallTransaction = Nothing

		Try

			' Build the select statement
			Dim strSelect As String = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					Using dtReturn As New clsRalbetoDtCallTransaction
						adpSelect.Fill(dtReturn)
						If dtReturn.Rows.Count > 0 Then
							drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrCallTransaction)
						End If
					End Using

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataRow: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

		' Nothing means the query returned no rows; callers must check for it before reading
		' fields.
		Return drReturn

	End Function

	''' <summary>
	''' Only the first matching row is returned and further matches are dropped. With no ORDER BY,
	''' which row comes first is up to the server. Returns Nothing when no row matches.
	''' </summary>
	Friend Shared Function GetDataRow( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
			As clsRalbetoDrCallTransaction

		Dim drReturn As clsRalbetoDrCallTransaction = Nothing

		Try

			Dim strSelect As String
			Dim aList As List(Of String) = New List(Of String)

			' Build the select statement
			strSelect = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Add passed parameters to select statement
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				Else
					' Add to list of WHERE criteria
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next

			' Add any WHERE criteria to select statement
			If aList.Count > 0 Then
				strSelect += " WHERE " + Join(aList.ToArray, " AND ")
			End If

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					Using dtReturn As New clsRalbetoDtCallTransaction
						adpSelect.Fill(dtReturn)
						If dtReturn.Rows.Count > 0 Then
							drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrCallTransaction)
						End If
					End Using

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataRow: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Works like the parameter version of GetDataRow, but string values use LIKE. A pattern such
	''' as "%late%" can match many rows, and only the first is kept.
	''' </summary>
	Friend Shared Function GetDataRowLike( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
			As clsRalbetoDrCallTransaction

		Dim drReturn As clsRalbetoDrCallTransaction = Nothing

		Try

			Dim strSelect As String
			Dim aList As List(Of String) = New List(Of String)

			' Build the select statement
			strSelect = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Add passed parameters to select statement
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				Else
					' Add to list of WHERE criteria
					If TypeOf spParam.Value Is String Then
						aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
					Else
						aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
					End If
				End If
			Next

			' Add any WHERE criteria to select statement
			If aList.Count > 0 Then
				strSelect += " WHERE " + Join(aList.ToArray, " AND ")
			End If

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					Using dtReturn As New clsRalbetoDtCallTransaction
						adpSelect.Fill(dtReturn)
						If dtReturn.Rows.Count > 0 Then
							drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrCallTransaction)
						End If
					End Using

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataRow: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Uses the caller's connection, which Fill opens and closes again if it was closed. Returns
	''' Nothing when no row has this CallTransactionID.
	''' </summary>
	Friend Shared Function GetDataRow( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal intCallTransactionID As Integer) _
			As clsRalbetoDrCallTransaction

		Dim drReturn As clsRalbetoDrCallTransaction = Nothing

		Try

			' Build the select statement
			Dim strSelect As String = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					Using dtReturn As New clsRalbetoDtCallTransaction
						adpSelect.Fill(dtReturn)
						If dtReturn.Rows.Count > 0 Then
							drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrCallTransaction)
						End If
					End Using

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataRow: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

		Return drReturn

	End Function

#End Region

#Region " DataTable Methods "

	''' <summary>
	''' Returns every row of the table in no defined order, using the caller's connection. An empty
	''' table gives an empty typed table, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtCallTransaction

		Try

			' Build the select statement
			Dim strSelect As String = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					' Fill the data set
					GetDataTable = New clsRalbetoDtCallTransaction()
					adpSelect.Fill(GetDataTable)

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

	''' <summary>
	''' strOrderBy is inserted as raw text and must be a valid ORDER BY list; an empty string
	''' leaves the rows unsorted. Returns every row of the table in that order, using the
	''' caller's connection.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
				ByVal strOrderBy As String, _
				ByVal scConnection As SqlClient.SqlConnection) _
			As clsRalbetoDtCallTransaction

		Try

			' Build the select statement
			Dim strSelect As String = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction] ORDER BY " + OrderByTerm(strOrderBy)

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					' Fill the data set
					GetDataTableSort = New clsRalbetoDtCallTransaction()
					adpSelect.Fill(GetDataTableSort)

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

	''' <summary>
	''' Retrieve a collection of records using the passed parameters for the WHERE clause.
	''' </summary>
	''' <param name="aspParams">An array of SqlParameters containing the field values to match in the WHERE clause.</param>
	Friend Shared Function GetDataTable( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
			As clsRalbetoDtCallTransaction

		' Exact matches only, even for strings; a "%" in a value is compared literally rather than
		' as a wildcard.
		Try

			Dim strSelect As String
			Dim aList As List(Of String) = New List(Of String)

			' Build the select statement
			strSelect = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Add passed parameters to select statement
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				Else
					' Add to list of WHERE criteria
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next

			' Add any WHERE criteria to select statement
			If aList.Count > 0 Then
				strSelect += " WHERE " + Join(aList.ToArray, " AND ")
			End If

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					' Fill the data set
					GetDataTable = New clsRalbetoDtCallTransaction()
					adpSelect.Fill(GetDataTable)

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

	''' <summary>
	''' Retrieve a collection of records using the passed parameters for the WHERE clause.
	''' </summary>
	''' <param name="aspParams">An array of SqlParameters containing the field values to match in the WHERE clause.</param>
	Friend Shared Function GetDataTableSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
			As clsRalbetoDtCallTransaction

		' Passing no parameters gives the whole table sorted by strOrderBy, since the WHERE clause
		' is then left out.
		Try

			Dim strSelect As String
			Dim aList As List(Of String) = New List(Of String)

			' Build the select statement
			strSelect = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Add passed parameters to select statement
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				Else
					' Add to list of WHERE criteria
					aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next

			' Add any WHERE criteria to select statement
			If aList.Count > 0 Then
				' The WHERE clause has to be added before the ORDER BY text that follows, since
				' SQL requires that order.
				strSelect += " WHERE " + Join(aList.ToArray, " AND ")
			End If

			' Add ORDER BY to select statement
			strSelect += " ORDER BY " + OrderByTerm(strOrderBy)

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					' Fill the data set
					GetDataTableSort = New clsRalbetoDtCallTransaction()
					adpSelect.Fill(GetDataTableSort)

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

	''' <summary>
	''' Retrieve a collection of records using the passed parameters for the WHERE clause.
	''' Use partial field values for strings with LIKE.
	''' </summary>
	''' <param name="aspParams">An array of SqlParameters containing the field values to match in the WHERE clause.</param>
	Friend Shared Function GetDataTableLike( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
			As clsRalbetoDtCallTransaction

		' Mixing types is allowed: string parameters use LIKE while numeric or date parameters in
		' the same call still use "=".
		Try

			Dim strSelect As String
			Dim aList As List(Of String) = New List(Of String)

			' Build the select statement
			strSelect = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Add passed parameters to select statement
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				Else
					' Add to list of WHERE criteria
					If TypeOf spParam.Value Is String Then
						aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
					Else
						aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
					End If
				End If
			Next

			' Add any WHERE criteria to select statement
			If aList.Count > 0 Then
				strSelect += " WHERE " + Join(aList.ToArray, " AND ")
			End If

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					' Fill the data set
					GetDataTableLike = New clsRalbetoDtCallTransaction()
					adpSelect.Fill(GetDataTableLike)

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

	''' <summary>
	''' Retrieve a collection of records using the passed parameters for the WHERE clause.
	''' Use partial field values for strings with LIKE.
	''' </summary>
	''' <param name="aspParams">An array of SqlParameters containing the field values to match in the WHERE clause.</param>
	Friend Shared Function GetDataTableLikeSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
			As clsRalbetoDtCallTransaction

		' Combines the LIKE filtering with raw ORDER BY text; the same rules apply to strOrderBy
		' as in the other sorted lookups.
		Try

			Dim strSelect As String
			Dim aList As List(Of String) = New List(Of String)

			' Build the select statement
			strSelect = _
				"SELECT" & _
				" [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID]" & _
				" FROM [CallTransaction]"

			' Add passed parameters to select statement
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				Else
					' Add to list of WHERE criteria
					If TypeOf spParam.Value Is String Then
						aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
					Else
						aList.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
					End If
				End If
			Next

			' Add any WHERE criteria to select statement
			If aList.Count > 0 Then
				' As with the exact-match version, WHERE must come before the ORDER BY text that
				' follows.
				strSelect += " WHERE " + Join(aList.ToArray, " AND ")
			End If

			' Add ORDER BY to select statement
			strSelect += " ORDER BY " + OrderByTerm(strOrderBy)

			' Execute select to current SqlDataReader
			Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)

					' Fill the data set
					GetDataTableLikeSort = New clsRalbetoDtCallTransaction()
					adpSelect.Fill(GetDataTableLikeSort)

				End Using

			End Using

		Catch excpError As System.Threading.ThreadAbortException
			Throw

		Catch excpError As Exception
			Throw New ApplicationException("clsRalbetoDbCallTransaction.GetDataTable: Error retrieving data from table ""CallTransaction"": " + excpError.Message, excpError)

		End Try

	End Function

#End Region

End Class
