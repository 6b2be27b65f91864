Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSystemIssues

	''' <summary>
	''' Select records from table [SystemIssues] into a dataset, where field values equal the specified parameters.
	''' Results ordered by param. specified field(s). 
	''' </summary>
	''' <param name="strOrderBy">The csv field list to sort by</param>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="aspParams">Zero or more parameters to match records with. Specify pairs of comma-separated field/value pairs.
	''' Each pair consists of a SqlParameter for the field and a literal value.</param>
	Friend Shared Function GetDataSetLikeSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ParamArray aspParams As SqlParameter() _
		) As clsDsSystemIssues

		' Every method here selects the same eight columns. When a column changes, keep all the
		' lists in step with each other and with the typed dataset.
		Try
			' init sql verb + field list
			Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues]"

			' Add WHERE clause from parameters
			Dim strFilterItems As New List(Of String)()
			For Each spParam As SqlParameter In aspParams
				' Without the leading '@' the clause would read [fldX] = fldX, which compares the
				' column with itself and would match every non-null row. The check prevents that.
				' With the '@', the column name is the parameter name with '@' trimmed from both
				' ends, so "@fldSystemIssuesPriority" filters [fldSystemIssuesPriority].
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The test looks at the .NET type of Value, not at SqlDbType. Any String value
				' becomes a LIKE pattern in which '%', '_' and '[' act as wildcards, so a caller
				' who wants literal text must escape them. For example, "%valve%" matches any text
				' containing "valve", while "valve" alone matches only that exact text.
				If TypeOf spParam.Value Is String Then
					strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
						spParam.ParameterName)
				Else
					' Every non-string value, including DBNull, is compared with '='. Under the
					' default ANSI_NULLS setting, = NULL is never true, so a DBNull value matches
					' no rows.
					strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
						spParam.ParameterName)
				End If
			Next

			' With no parameters, no WHERE clause is added and every row is returned.
			If strFilterItems.Count > 0 Then
				' The leading space is required because the base query ends in "[SystemIssues]"
				' with no trailing space. For example, @fldSystemIssuesStateID = 2 and
				' @fldSystemIssuesDescription = "%valve%" give " WHERE [fldSystemIssuesStateID] =
				' @fldSystemIssuesStateID AND [fldSystemIssuesDescription] LIKE
				' @fldSystemIssuesDescription".
				strSQL &= " WHERE " & Join(strFilterItems.ToArray, " AND ")
			End If
			' strOrderBy is placed into the SQL exactly as given. It must be a non-empty, valid
			' list such as "[fldSystemIssuesPriority] DESC, [fldSystemIssuesDate]".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' execute query
			Dim dsData As clsDsSystemIssues
			' No transaction is given to this command. If the connection has a pending local
			' transaction, SqlClient throws InvalidOperationException. Use the methods that take
			' stTransaction in that case.
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
				' define command
				cmdSelect.CommandTimeout = 30
				' A SqlParameter can belong to only one parameter collection at a time. The
				' objects passed in are attached to this command, so a caller must create new ones
				' for each call.
				cmdSelect.Parameters.AddRange(aspParams)
				' execute query and store records in dataset
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dsData = New clsDsSystemIssues()
					' Fill opens a closed connection and closes it again afterwards, and leaves an
					' open one open. The rows go into the dataset's "SystemIssues" table.
					daSelect.Fill(dsData, "SystemIssues")
				End Using
			End Using
			' return results
			Return dsData

		Catch exc As Threading.ThreadAbortException
			' A thread abort is rethrown as it is, so it is not wrapped in an ApplicationException
			' like the errors below.
			Throw
		Catch exc As Exception
			' Every other error is wrapped here, including the ApplicationException for a missing
			' '@' thrown above, so callers find that one as InnerException. The original exception
			' is kept as InnerException and its message is appended.
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Returns a dataset whose "SystemIssues" table holds the rows with the given ID. The table is
	''' empty when the ID does not exist.
	''' </summary>
	Friend Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection, _
		ByVal lngfldSystemIssuesID As Long _
		) As clsDsSystemIssues

		Try
			Const strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues] " & _
					"WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

			' execute query
			Dim dsValue As clsDsSystemIssues
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
				' define parameters and value
				cmdSelect.CommandTimeout = 30
				' AddWithValue infers SqlDbType.BigInt from the Long argument, so 42, for example,
				' is sent as a bigint parameter.
				cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
				' execute query and store records in dataset
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dsValue = New clsDsSystemIssues()
					daSelect.Fill(dsValue, "SystemIssues")
				End Using
			End Using

			Return dsValue

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Same query as GetDataSet by ID, with strOrderBy appended after the WHERE clause. strOrderBy
	''' must be non-empty.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
		  ByVal strOrderBy As String, _
		  ByVal scConnection As SqlConnection, _
		  ByVal lngfldSystemIssuesID As Long _
		  ) As clsDsSystemIssues

		Try
			' init sql verb + field list
			Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues] " & _
					"WHERE [fldSystemIssuesID] = @fldSystemIssuesID " & _
					"ORDER BY " & OrderByTerm(strOrderBy)

			' execute query
			Dim dsValue As clsDsSystemIssues
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
				' define parameters and value
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
				' execute query and store records in dataset
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dsValue = New clsDsSystemIssues()
					daSelect.Fill(dsValue, "SystemIssues")
				End Using
			End Using

			Return dsValue

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Returns the whole dataset, not a single row. The matching row, if any, is in its
	''' "SystemIssues" table.
	''' </summary>
	Friend Shared Function GetRecord( _
		 ByVal scConnection As SqlConnection, _
		 ByVal lngfldSystemIssuesID As Long _
		) As clsDsSystemIssues

		Try
			Const strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues] " & _
					"WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

			' execute query
			Dim dsValue As clsDsSystemIssues
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
				' define parameters and value
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
				' execute query and store records in dataset
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dsValue = New clsDsSystemIssues()
					daSelect.Fill(dsValue, "SystemIssues")
				End Using
			End Using

			Return dsValue

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetRecord: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Exact-match filter. Every parameter is compared with '=' and the conditions are joined with
	''' AND. With no parameters, all rows are returned.
	''' </summary>
	Friend Shared Function GetRecord( _
		  ByVal scConnection As SqlConnection, _
		  ParamArray aspParams() As SqlParameter _
		  ) As clsDsSystemIssues

		Try
			' init sql verb + field list
			Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues]"

			' Add WHERE clause from parameters
			Dim strFilterItems As New List(Of String)()
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Even a String value is compared with '=', so wildcards are not expanded here.
				' GetRecordLike does that.
				strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
					spParam.ParameterName)
			Next
			If strFilterItems.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilterItems.ToArray, " AND ")
			End If

			' execute query
			Dim dsValue As clsDsSystemIssues
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
				' define parameters and value
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				' execute query and store records in dataset
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dsValue = New clsDsSystemIssues()
					daSelect.Fill(dsValue, "SystemIssues")
				End Using
			End Using

			Return dsValue

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetRecord: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Select records from table [SystemIssues] into a dataset, where field values equal the specified parameters.
	''' </summary>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="aspParams">Zero or more parameters to match records with. Specify pairs of comma-separated field/value pairs.
	''' Each pair consists of a SqlParameter for the field and a literal value.</param>
	Friend Shared Function GetRecordLike( _
		  ByVal scConnection As SqlConnection, _
		  ParamArray aspParams() As SqlParameter _
		  ) As clsDsSystemIssues

		Try
			' init sql verb + field list
			Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues]"

			' Add WHERE clause from parameters
			Dim strFilterItems As New List(Of String)()
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The LIKE/'=' split here is the same as in GetDataSetLikeSort. No ORDER BY is
				' added, so row order is not defined.
				If TypeOf spParam.Value Is String Then
					strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
						spParam.ParameterName)
				Else
					strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
						spParam.ParameterName)
				End If
			Next
			If strFilterItems.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilterItems.ToArray, " AND ")
			End If

			' execute query
			Dim dsValue As clsDsSystemIssues
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)
				' define parameters and value
				cmdSelect.CommandTimeout = 30
				' These parameter objects are attached to this command and cannot be passed to
				' another call.
				cmdSelect.Parameters.AddRange(aspParams)
				' execute query and store records in dataset
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dsValue = New clsDsSystemIssues()
					daSelect.Fill(dsValue, "SystemIssues")
				End Using
			End Using

			Return dsValue

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetRecord: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Select the first record from table [SystemIssues].
	''' </summary>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="stTransaction">SqlTransaction being used, or Nothing</param>
	Friend Shared Function GetDataRow( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction _
		) As clsDrSystemIssues

		' data stays Nothing when the table is empty, and that is what the caller receives then.
		Dim data As clsDrSystemIssues = Nothing

		Try
			' With no WHERE or ORDER BY, the "first" record is whichever row SQL Server returns
			' first, and that order is not guaranteed.
			Const strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues]"

			' stTransaction may be Nothing. When the connection has a pending transaction, it must
			' be passed here or SqlClient throws InvalidOperationException.
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				Using daSelect As New SqlDataAdapter(cmdSelect)
					Using dtData As New clsDtSystemIssues()
						daSelect.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							' Only row 0 is kept, and any further rows are discarded.
							data = dtData.Rows(0)
						End If
					End Using
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

		Return data

	End Function

	''' <summary>
	''' Returns the first row whose fields equal all the parameters, or Nothing when none match.
	''' With several matches and no ORDER BY, which one comes first is not defined.
	''' </summary>
	Friend Shared Function GetDataRow( _
		  ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		  ParamArray aspParams() As SqlParameter _
		  ) As clsDrSystemIssues

		Dim data As clsDrSystemIssues = Nothing

		Try
			' init sql verb + field list
			Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues]"

			' Add WHERE clause from parameters
			Dim strFilterItems As New List(Of String)()
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values are compared with '=' here too, so '%' in a value is matched
				' literally.
				strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
					spParam.ParameterName)
			Next
			If strFilterItems.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilterItems.ToArray, " AND ")
			End If

			' execute query
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' define parameters and value
				cmdSelect.CommandTimeout = 30
				' A parameter object already used in an earlier call cannot be added here again.
				cmdSelect.Parameters.AddRange(aspParams)
				' execute query and store records in dataset
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					Using dtValue As New clsDtSystemIssues()
						daSelect.Fill(dtValue)
						If dtValue.Rows.Count > 0 Then
							data = dtValue.Rows(0)
						End If
					End Using
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

		Return data

	End Function

	''' <summary>
	''' Select a single record from table [SystemIssues], where field values match the specified parameters.
	''' </summary>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="stTransaction">SqlTransaction being used, or Nothing</param>
	''' <param name="aspParams">Zero or more parameters to match records with. Specify pairs of comma-separated field/value pairs.
	''' Each pair consists of a SqlParameter for the field and a literal value.</param>
	Friend Shared Function GetDataRowLike( _
		  ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		  ParamArray aspParams() As SqlParameter _
		  ) As clsDrSystemIssues

		Dim data As clsDrSystemIssues = Nothing

		Try
			' init sql verb + field list
			Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues]"

			' Add WHERE clause from parameters
			Dim strFilterItems As New List(Of String)()
			' The same '@' rule applies as in the other filter loops. The column name comes from
			' the parameter name.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values become LIKE patterns and all other values use '='. Only the first
				' matching row is returned, in no defined order.
				If TypeOf spParam.Value Is String Then
					strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
						spParam.ParameterName)
				Else
					strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
						spParam.ParameterName)
				End If
			Next
			If strFilterItems.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilterItems.ToArray, " AND ")
			End If

			' execute query
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' define parameters and value
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				' execute query and store records in dataset
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					Using dtValue As New clsDtSystemIssues()
						daSelect.Fill(dtValue)
						If dtValue.Rows.Count > 0 Then
							data = dtValue.Rows(0)
						End If
					End Using
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

		Return data

	End Function

	''' <summary>
	''' Select a single record from table [SystemIssues], where field values equal the specified parameters.
	''' </summary>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="stTransaction">SqlTransaction being used, or Nothing</param>
	''' <param name="lngfldSystemIssuesID">filter for column [fldSystemIssuesID]</param>
	Friend Shared Function GetDataRow( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal lngfldSystemIssuesID As Long _
		) As clsDrSystemIssues

		Dim data As clsDrSystemIssues = Nothing

		Try
			Const strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues] " & _
					"WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' define parameters and value
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
				' execute query and store records in dataset
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					Using dtValue As clsDtSystemIssues = New clsDtSystemIssues()
						daSelect.Fill(dtValue)
						' When no row has this ID, Nothing is returned instead of an error.
						If dtValue.Rows.Count > 0 Then
							data = dtValue.Rows(0)
						End If
					End Using
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

		Return data

	End Function

	''' <summary>
	''' Select all records from table [SystemIssues] into a datatable.
	''' </summary>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="stTransaction">SqlTransaction being used, or Nothing</param>
	Friend Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction _
		) As clsDtSystemIssues

		Try
			' Returns every row, in no defined order. The table is empty when the table in the
			' database has no rows.
			Const strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues]"

			' execute query
			Dim dtData As clsDtSystemIssues
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' define command and parameters
				cmdSelect.CommandTimeout = 30
				' execute query and store records in datatable
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dtData = New clsDtSystemIssues()
					' The transaction, when given, lets this read run on a connection that has a
					' pending transaction.
					daSelect.Fill(dtData)
				End Using
			End Using
			' return results
			Return dtData

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Select all records from table [SystemIssues] into a datatable.
	''' Results ordered by param. specified field(s).
	''' </summary>
	''' <param name="strOrderBy">The csv field list to sort by</param>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="stTransaction">SqlTransaction being used, or Nothing</param>
	Friend Shared Function GetDataTableSort( _
		  ByVal strOrderBy As String, _
		  ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction _
		  ) As clsDtSystemIssues

		Try
			' init sql verb + field list
			Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues] " & _
					"ORDER BY " & OrderByTerm(strOrderBy)

			' execute query
			Dim dtData As clsDtSystemIssues
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' define command and parameters
				cmdSelect.CommandTimeout = 30
				' execute query and store records in datatable
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dtData = New clsDtSystemIssues()
					daSelect.Fill(dtData)
				End Using
			End Using
			' return results
			Return dtData

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Select records from table [SystemIssues] into a datatable, where field values equal the specified parameters.
	''' </summary>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="stTransaction">SqlTransaction being used, or Nothing</param>
	''' <param name="aspParams">Zero or more parameters to match records with. Specify pairs of comma-separated field/value pairs.
	''' Each pair consists of a SqlParameter for the field and a literal value.</param>
	Friend Shared Function GetDataTable( _
		  ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		  ParamArray aspParams() As SqlParameter _
		  ) As clsDtSystemIssues

		Try
			' init sql verb + field list
			Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues]"

			' Add WHERE clause from parameters
			Dim strFilterItems As New List(Of String)()
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Exact match only, even for String values. With no parameters, this returns the
				' same rows as the overload without parameters.
				strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
					spParam.ParameterName)
			Next

			If strFilterItems.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilterItems.ToArray, " AND ")
			End If

			' execute query
			Dim dtData As clsDtSystemIssues
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' define command and parameters
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				' execute query and store records in datatable
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dtData = New clsDtSystemIssues()
					daSelect.Fill(dtData)
				End Using
			End Using
			' return results
			Return dtData

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Select records from table [SystemIssues] into a datatable, where field values equal the specified parameters.
	''' Results ordered by param. specified field(s). 
	''' </summary>
	''' <param name="strOrderBy">The csv field list to sort by</param>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="stTransaction">SqlTransaction being used, or Nothing</param>
	''' <param name="aspParams">Zero or more parameters to match records with. Specify pairs of comma-separated field/value pairs.
	''' Each pair consists of a SqlParameter for the field and a literal value.</param>
	Friend Shared Function GetDataTableSort( _
		  ByVal strOrderBy As String, _
		  ByVal scConnection As SqlConnection, _
		  ByVal stTransaction As SqlTransaction, _
		  ParamArray aspParams() As SqlParameter _
		  ) As clsDtSystemIssues

		Try
			' init sql verb + field list
			Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
						"[fldSystemIssuesDate], " & _
						"[fldSystemIssuesRaisedBy], " & _
						"[fldSystemIssuesDescription], " & _
						"[fldSystemIssuesStateID], " & _
						"[fldSystemIssuesComments], " & _
						"[fldSystemIssuesPriority], " & _
						"[fldSystemIssuesCompleteDate] " & _
					"FROM [SystemIssues]"

			' Add WHERE clause from parameters
			Dim strFilterItems As New List(Of String)()
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strFilterItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
					spParam.ParameterName)
			Next
			If strFilterItems.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilterItems.ToArray, " AND ")
			End If
			' ORDER BY must come after the WHERE clause, which is why it is appended only once the
			' filters are in place.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' execute query
			Dim dtData As clsDtSystemIssues
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' define command and parameters
				cmdSelect.CommandTimeout = 30
				' Parameter objects passed here are attached to this command and must not be
				' reused in another call.
				cmdSelect.Parameters.AddRange(aspParams)
				' execute query and store records in datatable
				Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
					dtData = New clsDtSystemIssues()
					daSelect.Fill(dtData)
				End Using
			End Using
			' return results
			Return dtData

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exc.Message, exc)
		End Try

	End Function

End Class
