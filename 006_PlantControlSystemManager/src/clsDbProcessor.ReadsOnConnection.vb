' Reads rows of the Processor table over a caller-supplied SqlConnection into typed containers: a
' single clsDrProcessor row, a clsDtProcessor table or a clsDsProcessor data set. Each Get method
' builds a SELECT of the same fifteen columns. It may add a WHERE clause, either on the fixed key
' or with one condition per SqlParameter, whose name doubles as the column name. It may also add
' an ORDER BY that CheckedProcessorOrderBy has vetted, and then fills the result through a
' SqlDataAdapter. Any failure except a thread abort, including a rejected parameter name or sort
' string, reaches the caller as an ApplicationException wrapping the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProcessor

#Region " Original GetDataRow method "

	' 1 Key Field(s)
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldProcessorID As Long) As clsDrProcessor

		' Stays Nothing when no row has the requested ID, so callers must test the result before
		' using it.
		Dim drReturn As clsDrProcessor = Nothing

		Try

			' The key travels as the @fldProcessorID parameter rather than being concatenated into
			' the text, so only the value changes between calls.
			Dim strSQL As String = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"

			' The connection is not opened here. Fill opens it if it is closed and closes it again
			' afterwards, but leaves an already open connection open. Using disposes only the
			' command and adapter, never the caller's connection.
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				' The timeout is in seconds. A query that runs longer raises a SqlException, which
				' the generic Catch below wraps.
				cmdSelect.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long argument, so the key is sent as a
				' bigint value.
				cmdSelect.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					' The cast below relies on clsDtProcessor creating its rows as clsDrProcessor
					' instances.
					Using dt As New clsDtProcessor

						daAdapter.Fill(dt)
						' With zero rows drReturn keeps its Nothing; if several rows share the ID,
						' only the first one the server returns is used.
						If dt.Rows.Count > 0 Then drReturn = CType(dt.Rows(0), clsDrProcessor)

					End Using

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' The prefix names the method and table, and the original exception stays available as
			' InnerException. A ThreadAbortException never gets here because the earlier clause
			' catches it first and rethrows it unchanged.
			Throw New ApplicationException("clsDbProcessor.GetDataRow: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		' Either the matched typed row or Nothing; errors never reach this line because every
		' Catch path throws.
		Return drReturn

	End Function

#End Region

#Region " Original GetDataTable methods "

	' No Key Fields
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProcessor

		' Left unassigned on purpose: the only way to reach Return is through the successful Fill
		' path, since every failure leaves by a Throw.
		Dim dtReturn As clsDtProcessor

		Try

			' With no WHERE and no ORDER BY, the whole table comes back in whatever order the
			' server chooses.
			Dim strSQL As String = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"

			' Same lifetime pattern as GetDataRow: the command and adapter are disposed here,
			' while the connection's open or closed state is left as Fill found it.
			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				' Thirty seconds, as in every method of this file; a full-table read on a large
				' table is the likeliest to reach it.
				cmdSelect.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					' A new table is created per call, so an empty Processor table yields an empty
					' clsDtProcessor rather than Nothing.
					dtReturn = New clsDtProcessor
					daAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure with the method and table name, keeping the original as
			' InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataTable: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		' Always a freshly filled table owned by the caller.
		Return dtReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection) As clsDtProcessor

		' Assigned only inside the Using block below; any earlier failure, including a rejected
		' sort string, leaves by the Catch.
		Dim dtReturn As clsDtProcessor

		Try

			' The sort text is spliced into the SQL only after CheckedProcessorOrderBy accepts it.
			' For example "fldProcessorName DESC" gives "... FROM [Processor] ORDER BY
			' fldProcessorName DESC". A rejected string raises ArgumentException inside this Try,
			' so the caller sees it wrapped in an ApplicationException.
			Dim strSQL As String = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor] ORDER BY " & CheckedProcessorOrderBy(strOrderBy)

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				' Seconds, matching the other readers.
				cmdSelect.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					' Rows land in the order the ORDER BY produced, which is also their order in
					' dtReturn.Rows.
					dtReturn = New clsDtProcessor
					daAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Carries the same message prefix as the unsorted overload, with the original as
			' InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataTable: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dtReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtProcessor

		' Set only after the WHERE clause and command are built without error.
		Dim dtReturn As clsDtProcessor

		Try

			Dim strSQL As String
			' Collects one "[column] = @name" condition per supplied parameter, joined later with
			' AND.
			Dim aliParams As New Generic.List(Of String)
			strSQL = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"
			' Each parameter name, with its '@' trimmed, becomes the bracketed column name. For
			' example "@fldProcessorCode" gives "[fldProcessorCode] = @fldProcessorCode". Trim
			' removes '@' from both ends of the name, and a name without a leading '@' aborts the
			' whole call before any SQL runs.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next spParam
			' With an empty ParamArray there is no WHERE and every row is returned. Two parameters
			' give "WHERE [a] = @a AND [b] = @b", so a row must satisfy all of them. A DBNull
			' value compared with "=" matches no rows under the default ANSI null handling.
			If aliParams.Count > 0 Then strSQL &= " WHERE " & Join(aliParams.ToArray, " AND ")

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				' The caller's own SqlParameter objects, with their values and types, join this
				' command's collection. Their names must equal the placeholders built above, which
				' they do because the placeholders were built from those names.
				cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dtReturn = New clsDtProcessor
					' Fills a new typed table; no matching rows leaves it empty.
					daAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure, including the missing-'@' exception thrown above, with the
			' original kept as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataTable: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dtReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtProcessor

		' Assigned only once the SQL, parameters and sort string have all been accepted.
		Dim dtReturn As clsDtProcessor

		Try

			Dim strSQL As String
			Dim aliParams As New Generic.List(Of String)
			strSQL = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"
			' Builds the same equality conditions as the unsorted parameter overload; a name
			' lacking '@' stops the call.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next spParam
			' WHERE must be appended before ORDER BY because SQL requires that clause order;
			' swapping these two lines would produce invalid SQL.
			If aliParams.Count > 0 Then strSQL &= " WHERE " & Join(aliParams.ToArray, " AND ")
			' Validated the same way as in every sorted reader; a rejected sort string surfaces as
			' a wrapped ArgumentException.
			strSQL &= " ORDER BY " & CheckedProcessorOrderBy(strOrderBy)

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				' These are the same parameter objects the caller passed in, with the names used
				' in the conditions above.
				cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dtReturn = New clsDtProcessor
					daAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure with the original as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataTable: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dtReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtProcessor

		' Set only after the LIKE/equality conditions are built and the fill succeeds.
		Dim dtReturn As clsDtProcessor

		Try

			Dim strSQL As String
			Dim aliParams As New Generic.List(Of String)
			strSQL = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"
			' The only difference from the plain parameter overload is how each condition's
			' operator is chosen.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				' Only String values switch to LIKE, so the caller's text carries any wildcards: a
				' value of "Mill%" gives "[fldProcessorName] LIKE @fldProcessorName", and a string
				' without % or _ behaves as an exact match. A Long, a Boolean, DBNull or Nothing
				' is not a String, so "=" is used instead.
				If TypeOf (spParam.Value) Is String Then
					aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParam.ParameterName)
				Else
					aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParam.ParameterName)
				End If
			Next spParam
			' No parameters means no WHERE and the whole table; several parameters are combined
			' with AND.
			If aliParams.Count > 0 Then strSQL &= " WHERE " & Join(aliParams.ToArray, " AND ")

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				' The value type checked above is the one actually sent, so the operator and value
				' stay consistent.
				cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dtReturn = New clsDtProcessor
					daAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps any failure with the original kept as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataTable: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dtReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtProcessor

		' Assigned only after the conditions, sort check and fill have all succeeded.
		Dim dtReturn As clsDtProcessor

		Try

			Dim strSQL As String
			Dim aliParams As New Generic.List(Of String)
			strSQL = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"
			' Same per-parameter rule as GetDataTableLike: String values use LIKE, every other
			' value uses "=".
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				' Decided per parameter, so one call can mix LIKE on a text column with "=" on a
				' numeric one.
				If TypeOf (spParam.Value) Is String Then
					aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParam.ParameterName)
				Else
					aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParam.ParameterName)
				End If
			Next spParam
			' The conditions must be in place before the ORDER BY is appended below.
			If aliParams.Count > 0 Then strSQL &= " WHERE " & Join(aliParams.ToArray, " AND ")
			' For example a Name parameter of "A%" with sort "fldProcessorName" gives "... WHERE
			' [fldProcessorName] LIKE @fldProcessorName ORDER BY fldProcessorName".
			strSQL &= " ORDER BY " & CheckedProcessorOrderBy(strOrderBy)

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dtReturn = New clsDtProcessor
					daAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure with the original as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataTable: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dtReturn

	End Function

	' 1 Key Field(s)
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
	 ByVal lngfldProcessorID As Long) As clsDtProcessor

		' Filled by the key query below; no match leaves an empty table rather than Nothing.
		Dim dtReturn As clsDtProcessor

		Try

			' This is the query GetDataRow runs, but here the caller receives the whole table
			' instead of its first row.
			Dim strSQL As String = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				' Sent as a bigint through AddWithValue, exactly as in GetDataRow.
				cmdSelect.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dtReturn = New clsDtProcessor
					' Every row sharing the requested ID is kept, not only the first.
					daAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure with the original as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataTable: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dtReturn

	End Function

	' 1 Key Field(s)
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngfldProcessorID As Long) As clsDtProcessor

		' Assigned only after the sort string is accepted and the fill succeeds.
		Dim dtReturn As clsDtProcessor

		Try

			' The key filter comes first and the vetted sort follows, so ORDER BY arranges only
			' the rows carrying that one ID.
			Dim strSQL As String = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID ORDER BY " & CheckedProcessorOrderBy(strOrderBy)

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				' Same bigint key parameter as the unsorted key overload.
				cmdSelect.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dtReturn = New clsDtProcessor
					daAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure, including a rejected sort string, with the original as
			' InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataTable: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dtReturn

	End Function

#End Region

#Region " Typed DataSet GetDataSet methods "

	' No Key Fields
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsProcessor

		' Set only when the fill succeeds; any failure leaves by the Catch.
		Dim dsReturn As clsDsProcessor

		Try

			' Same full-table query as GetDataTable, but the result is delivered inside a typed
			' data set.
			Dim strSQL As String = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsReturn = New clsDsProcessor
					' The name "Processor" directs the rows into the data set's table of that
					' name. If the set has no such table, Fill creates one, so the name must stay
					' in step with clsDsProcessor.
					daAdapter.Fill(dsReturn, "Processor")

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure with the original as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataSet: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dsReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection) As clsDsProcessor

		' Assigned only after CheckedProcessorOrderBy accepts the sort string and the fill
		' succeeds.
		Dim dsReturn As clsDsProcessor

		Try

			' The vetted sort text is appended directly to the SQL, as in GetDataTableSort.
			Dim strSQL As String = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor] ORDER BY " & CheckedProcessorOrderBy(strOrderBy)

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsReturn = New clsDsProcessor
					' Rows enter the "Processor" table in the sorted order.
					daAdapter.Fill(dsReturn, "Processor")

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' A rejected sort string also ends up here, wrapped as ApplicationException.
			Throw New ApplicationException("clsDbProcessor.GetDataSet: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dsReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor

		' Set only after the WHERE clause has been built from the parameters and the fill
		' succeeds.
		Dim dsReturn As clsDsProcessor

		Try

			Dim strSQL As String
			Dim aliParams As New Generic.List(Of String)
			strSQL = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"
			' Each parameter name, minus '@', is used as a column name in an equality condition; a
			' name without a leading '@' stops the call.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next spParam
			' With no parameters there is no WHERE, and the result is the same as the
			' parameterless GetDataSet.
			If aliParams.Count > 0 Then strSQL &= " WHERE " & Join(aliParams.ToArray, " AND ")

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				' The caller's parameter objects are attached to this command under the names used
				' in the conditions.
				cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsReturn = New clsDsProcessor
					' Fills the data set's "Processor" table, creating it if needed.
					daAdapter.Fill(dsReturn, "Processor")

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure with the original as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataSet: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dsReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor

		' Assigned only after the conditions and sort string have both been accepted.
		Dim dsReturn As clsDsProcessor

		Try

			Dim strSQL As String
			Dim aliParams As New Generic.List(Of String)
			strSQL = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"
			' Builds equality conditions exactly as GetDataSet with parameters does.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next spParam
			' The conditions must be appended before the ORDER BY below for the SQL to parse.
			If aliParams.Count > 0 Then strSQL &= " WHERE " & Join(aliParams.ToArray, " AND ")
			' A sort string that fails the check aborts the call before any command exists.
			strSQL &= " ORDER BY " & CheckedProcessorOrderBy(strOrderBy)

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsReturn = New clsDsProcessor
					daAdapter.Fill(dsReturn, "Processor")

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure with the original as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataSet: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dsReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor

		' Set only once the mixed LIKE/equality conditions are built and the fill succeeds.
		Dim dsReturn As clsDsProcessor

		Try

			Dim strSQL As String
			Dim aliParams As New Generic.List(Of String)
			strSQL = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				' String values produce LIKE, so the caller supplies any % or _ wildcards; any
				' other value, including Nothing, produces "=".
				If TypeOf (spParam.Value) Is String Then
					aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParam.ParameterName)
				Else
					aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParam.ParameterName)
				End If
			Next spParam
			' The conditions are ANDed together; an empty ParamArray returns every row.
			If aliParams.Count > 0 Then strSQL &= " WHERE " & Join(aliParams.ToArray, " AND ")

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsReturn = New clsDsProcessor
					' The results go into the data set's "Processor" table.
					daAdapter.Fill(dsReturn, "Processor")

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure with the original as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataSet: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dsReturn

	End Function

	' No Key Fields
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor

		' Assigned only after the conditions, sort check and fill have all succeeded.
		Dim dsReturn As clsDsProcessor

		Try

			Dim strSQL As String
			Dim aliParams As New Generic.List(Of String)
			strSQL = "SELECT" & _
				" [fldProcessorID]" & _
				", [fldProcessorCode]" & _
				", [fldProcessorName]" & _
				", [fldProcessorAddress]" & _
				", [fldProcessorCity]" & _
				", [fldProcessorState]" & _
				", [fldProcessorPostcode]" & _
				", [fldProcessorTel]" & _
				", [fldProcessorFax]" & _
				", [fldProcessorEmail]" & _
				", [fldProcessorWeb]" & _
				", [fldProcessorABN]" & _
				", [fldProcessorContact1]" & _
				", [fldProcessorContact2]" & _
				", [fldProcessorActive] FROM [Processor]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				' Same operator choice as GetDataSetLike: LIKE for String values, "=" for
				' everything else.
				If TypeOf (spParam.Value) Is String Then
					aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParam.ParameterName)
				Else
					aliParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParam.ParameterName)
				End If
			Next spParam
			' The WHERE clause must come before the ORDER BY appended next.
			If aliParams.Count > 0 Then strSQL &= " WHERE " & Join(aliParams.ToArray, " AND ")
			' The sort string is vetted just as in the other sorted readers.
			strSQL &= " ORDER BY " & CheckedProcessorOrderBy(strOrderBy)

			Using cmdSelect As SqlCommand = New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsReturn = New clsDsProcessor
					daAdapter.Fill(dsReturn, "Processor")

				End Using

			End Using

		Catch excThread As Threading.ThreadAbortException
			' Do Nothing - shutting down
			Throw

		Catch excError As Exception

			' Wraps the failure with the original as InnerException.
			Throw New ApplicationException("clsDbProcessor.GetDataSet: " & _
				"Error retrieving data from table ""Processor"": " & excError.Message, excError)

		End Try

		Return dsReturn

	End Function

#End Region

	' Accepts only a list of column names, each optionally followed by ASC or DESC
	Private Shared Function CheckedProcessorOrderBy(ByVal strOrderBy As String) As String

		' One sort item is a word-character name with optional brackets, an optional dotted second
		' part, and an optional ASC or DESC. For example "fldProcessorName desc,
		' [Processor].[fldProcessorCode]" passes, since the match ignores case. Each bracket is
		' optional independently, and \w excludes spaces, so "[Processor Name]" fails.
		Const strColumn As String = "\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?"
		' The anchors ^ and $ force the whole string to be a comma-separated list of such items.
		' An empty string fails because each item needs at least one word character, and
		' "fldProcessorName; x" fails on the ';'. Nothing is tested first, before Regex.IsMatch
		' would see it.
		If strOrderBy Is Nothing OrElse _
		 Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
			' The callers invoke this inside their Try blocks, so this ArgumentException reaches
			' their callers wrapped in an ApplicationException.
			Throw New ArgumentException("Invalid sort order: " & strOrderBy)
		End If
		' The accepted text is returned unchanged, keeping the caller's spacing and letter case.
		Return strOrderBy

	End Function

End Class
