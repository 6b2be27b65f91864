' Reads rows of the Batch table, always selecting the same sixteen columns, and returns them as a
' typed dataset, a typed table or a single typed row. The dataset readers open and close their own
' connection from modGlobals.Connection.PcsConnectionString. The row and table readers run on a
' connection the caller supplies and leave its open or closed state as they found it. Filtered
' variants build the WHERE clause from the names of the SqlParameter objects passed in, the Like
' variants compare String values with LIKE, and the Sort variants append an ORDER BY produced by
' OrderByTerm. Every reader rethrows ThreadAbortException untouched and wraps any other failure in
' an ApplicationException with a method-name prefix.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatch

#Region "SELECT Methods"

#Region "GetDataSet Methods"

	''' <summary>
	''' Returns a new clsDsBatch whose "Batch" table holds the rows with the given fldBatchID,
	''' ordered by whatever OrderByTerm makes of strOrderBy. It opens its own connection, so the
	''' caller needs none, and an ID that matches nothing gives an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldBatchID As Long) As clsDsBatch
		Try
			' The ID stays a parameter while the sort text is concatenated, so only OrderByTerm
			' shapes that part of the statement; ORDER BY must follow the WHERE clause, which is
			' why it is appended last.
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlCommand(strSql, scConnection)
					' CommandTimeout is in seconds; a query still running after 30 seconds raises
					' a SqlException, which the outer Catch wraps.
					cmdToExecute.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, giving a bigint
					' parameter; for example, 42 is sent as @fldBatchID = 42.
					cmdToExecute.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
					Using daToFillDataset As New SqlDataAdapter(cmdToExecute)
						' The result is assigned through the function name, so the dataset reaches
						' the caller only if Fill completes; on any error the caller gets the
						' wrapped exception instead.
						GetDataSetSort = New clsDsBatch
						' The connection is already open, so Fill only reads, putting the rows
						' into the dataset table named "Batch".
						daToFillDataset.Fill(GetDataSetSort, "Batch")
					End Using
				End Using
				' Dispose at End Using also closes the connection, which covers the path where an
				' exception skips this line.
				scConnection.Close()
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			' Rethrown as is, so a thread abort is not reported as a data error by the wrapping
			' Catch below.
			Throw
		Catch Exc As Exception
			' Any other failure is wrapped, with the original kept as InnerException; the message
			' prefix reads GetDataSet rather than this method's name, so search logs for that
			' text.
			Throw New System.ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	''' <summary>
	''' Runs the same single-ID query without ORDER BY, so row order is whatever the server returns;
	''' connection handling and error wrapping match GetDataSetSort.
	''' </summary>
	Friend Shared Function GetRecord(ByVal lngfldBatchID As Long) As clsDsBatch
		Try
			' The only input is the bound @fldBatchID, so the statement text never varies between
			' calls.
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
					Using daToFillDataset As New SqlDataAdapter(cmdToExecute)
						GetRecord = New clsDsBatch
						daToFillDataset.Fill(GetRecord, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetRecord: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	''' <summary>
	''' Equality filter built from the parameters themselves: each parameter's name, minus its @, is
	''' taken as the column to compare. With no parameters the WHERE clause is skipped and the whole
	''' Batch table is returned.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
		Try
			' Collects one condition per parameter; they are joined with AND below.
			Dim astrParamNames As New List(Of String)
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			For Each spParam As SqlParameter In aspParams
				' The name must start with @ because it is used as the placeholder text. This
				' exception is raised inside the Try, so the caller receives it wrapped by the
				' outer Catch, with this text after the prefix.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips @ from both ends, so "@fldBatchNo" becomes "[fldBatchNo] =
				' @fldBatchNo", and "@@x" would become "[x] = @@x".
				astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' For example, @fldBatchActive and @fldSpecieCode yield " WHERE [fldBatchActive] =
			' @fldBatchActive AND [fldSpecieCode] = @fldSpecieCode".
			If astrParamNames.Count > 0 Then strSql &= " WHERE " & Join(astrParamNames.ToArray, " AND ")

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					' The caller's own SqlParameter objects are added, and their values bind by
					' name to the placeholders written into the WHERE clause above.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daToFillDataset As New SqlDataAdapter(cmdToExecute)
						GetRecord = New clsDsBatch
						daToFillDataset.Fill(GetRecord, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetRecord: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	''' <summary>
	''' Works like GetRecord, but any parameter whose Value is a String is compared with LIKE, so
	''' wildcards go in the value; for example, "B1%" matches every fldBatchNo starting with B1. A
	''' value without % or _ matches only that text.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
		Try
			Dim astrParamNames As New List(Of String)
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice goes by the runtime type of Value: numbers, dates, Booleans and
				' DBNull are not String, so they keep the = comparison.
				If TypeOf spParam.Value Is String Then
					astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' As in the equality form, an empty parameter list leaves the statement unfiltered.
			If astrParamNames.Count > 0 Then strSql &= " WHERE " & Join(astrParamNames.ToArray, " AND ")

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daToFillDataset As New SqlDataAdapter(cmdToExecute)
						GetRecordLike = New clsDsBatch
						daToFillDataset.Fill(GetRecordLike, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			' Failures here carry the GetRecord prefix, the same as the equality overload.
			Throw New System.ApplicationException("clsDbBatch.GetRecord: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

#End Region

#Region "GetDataRow Methods"

	''' <summary>
	''' Reads the whole Batch table on the caller's connection and hands back only its first row, or
	''' Nothing when the table is empty. With no WHERE or ORDER BY, which row comes first is up to
	''' the server.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrBatch
		' Preset to Nothing so that an empty result falls through to a Nothing return.
		GetDataRow = Nothing
		Try
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			' The connection is neither opened nor closed here: SqlDataAdapter.Fill opens a closed
			' connection for the call and closes it again, and it leaves an already open one open.
			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					' The DirectCast below depends on clsDtBatch creating its rows as clsDrBatch.
					Using dtResults As New clsDtBatch
						daToFillDataTable.Fill(dtResults)
						' Only row 0 is returned, even when more rows came back; the returned row
						' still refers to dtResults as its Table, although that table is disposed
						' at End Using.
						If dtResults.Rows.Count > 0 Then GetDataRow = DirectCast(dtResults.Rows(0), clsDrBatch)
					End Using
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	''' <summary>
	''' Equality-filtered form of GetDataRow, using the same name-to-column rule as GetRecord. When
	''' several rows match, the first one read is returned, so pass enough parameters to pin down
	''' one row where that matters.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatch
		GetDataRow = Nothing
		Try
			Dim astrParamNames As New List(Of String)
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If astrParamNames.Count > 0 Then strSql &= " WHERE " & Join(astrParamNames.ToArray, " AND ")

			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				' Parameters are bound only after the SQL text is final, and they match each @name
				' written into the WHERE clause.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					Using dtResults As New clsDtBatch
						daToFillDataTable.Fill(dtResults)
						If dtResults.Rows.Count > 0 Then GetDataRow = DirectCast(dtResults.Rows(0), clsDrBatch)
					End Using
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatch
		GetDataRowLike = Nothing
		Try
			Dim astrParamNames As New List(Of String)
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String values switch to LIKE; values of other types stay on =.
				If TypeOf spParam.Value Is String Then
					astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' Conditions are joined with AND, so every parameter must match for a row to qualify.
			If astrParamNames.Count > 0 Then strSql &= " WHERE " & Join(astrParamNames.ToArray, " AND ")

			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					Using dtResults As New clsDtBatch
						daToFillDataTable.Fill(dtResults)
						If dtResults.Rows.Count > 0 Then GetDataRowLike = DirectCast(dtResults.Rows(0), clsDrBatch)
					End Using
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			' The error prefix reads GetDataRow, as in the equality overloads.
			Throw New System.ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	''' <summary>
	''' Fetches one batch by fldBatchID on the caller's connection; an absent ID gives Nothing
	''' rather than an exception.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldBatchID As Long) As clsDrBatch
		GetDataRow = Nothing
		Try
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"

			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				' Sends the same bigint parameter as the ID readers that open their own
				' connection.
				cmdToExecute.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)

				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					Using dtResults As New clsDtBatch
						daToFillDataTable.Fill(dtResults)
						If dtResults.Rows.Count > 0 Then GetDataRow = DirectCast(dtResults.Rows(0), clsDrBatch)
					End Using
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

#End Region

#Region "GetDataTable Methods"

	''' <summary>
	''' Returns every Batch row in a new clsDtBatch on the caller's connection; an empty table
	''' yields an empty clsDtBatch, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtBatch
		Try
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					GetDataTable = New clsDtBatch
					' The table is created empty just above, so it holds only this query's rows.
					daToFillDataTable.Fill(GetDataTable)
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	''' <summary>
	''' Returns all rows, sorted by the ORDER BY term that OrderByTerm builds from strOrderBy; there
	''' is no WHERE clause, so the ORDER BY follows FROM directly.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtBatch
		Try
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					GetDataTableSort = New clsDtBatch
					daToFillDataTable.Fill(GetDataTableSort)
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	''' <summary>
	''' Returns a table of every row matching all the parameters by equality; zero parameters give
	''' the whole table, the same as the overload without parameters.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatch
		Try
			Dim astrParamNames As New List(Of String)
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If astrParamNames.Count > 0 Then strSql &= " WHERE " & Join(astrParamNames.ToArray, " AND ")

			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					GetDataTable = New clsDtBatch
					daToFillDataTable.Fill(GetDataTable)
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	''' <summary>
	''' Combines the equality filter with sorting: the WHERE clause is built as in GetDataTable, and
	''' the ORDER BY is appended after it.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatch
		Try
			Dim astrParamNames As New List(Of String)
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If astrParamNames.Count > 0 Then strSql &= " WHERE " & Join(astrParamNames.ToArray, " AND ")

			' Appended after the optional WHERE, so the statement keeps the order SELECT, WHERE,
			' ORDER BY whether or not any parameters were given.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					GetDataTableSort = New clsDtBatch
					daToFillDataTable.Fill(GetDataTableSort)
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	''' <summary>
	''' Returns all rows that match the filter, with LIKE for String values and = for the rest.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatch
		Try
			Dim astrParamNames As New List(Of String)
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters this is skipped, and every row is returned.
			If astrParamNames.Count > 0 Then strSql &= " WHERE " & Join(astrParamNames.ToArray, " AND ")

			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					GetDataTableLike = New clsDtBatch
					daToFillDataTable.Fill(GetDataTableLike)
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatch
		Try
			Dim astrParamNames As New List(Of String)
			Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrParamNames.Count > 0 Then strSql &= " WHERE " & Join(astrParamNames.ToArray, " AND ")

			' The ORDER BY goes last, after the LIKE and = conditions have been joined.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdToExecute As New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFillDataTable As New SqlDataAdapter(cmdToExecute)
					GetDataTableLikeSort = New clsDtBatch
					daToFillDataTable.Fill(GetDataTableLikeSort)
				End Using
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			' The prefix reads GetDataTable for every table reader, this one included.
			Throw New System.ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & Exc.Message, Exc)
		End Try
	End Function

#End Region

#End Region

End Class
