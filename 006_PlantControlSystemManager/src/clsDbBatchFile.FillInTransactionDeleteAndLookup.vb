' Builds and runs parameterized SQL against the BatchFile table, and filters rows that are already
' loaded in memory. Callers make SqlParameter objects with the Param... factories, whose names are
' "@" plus a column name, and pass them to Fill, Delete or Lookup. Each builder strips the @ to
' get the column and ANDs one term per parameter into a filter. Fill variants load rows into a
' DataSet table named BatchFile through the caller's connection and transaction. Delete variants
' either open their own connection or use the caller's, and Lookup variants turn the same
' parameters into a DataTable.Select expression. Each method rethrows ThreadAbortException
' unchanged and wraps other errors in ApplicationException, keeping the original as the inner
' exception.
Partial Friend NotInheritable Class clsDbBatchFile
#Region "Fill..."
	''''<summary>
	''''Fills a data table holding records from the [dbo].[BatchFile] table with the given filter expressions
	''''</summary>
	''''<example>
	''''<code>
	''''Dim dsData As New DataSet
	''''Call clsDbBatchFile.Fill(dsData, scnMain, trnTransaction, clsDbBatchFile.ParamfldBatchFileActive(True), clsDbBatchFile.ParamfldBatchID(lngBatchID))
	''''</code>
	''''</example>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strCommand As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lst As New System.Collections.Generic.List(Of String)
			' The column list is fixed, so the filled table gets exactly these five columns in
			' this order, whatever filters are passed.
			strCommand = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
			' Each parameter becomes one equality term built from its own name: ParamfldBatchID(7)
			' gives "[fldBatchID] = @fldBatchID", and adding ParamfldBatchFileActive(True) yields
			' "WHERE [fldBatchID] = @fldBatchID AND [fldBatchFileActive] = @fldBatchFileActive".
			For Each aspParam In aspParams
				' The leading @ is required because the column name is derived by removing it;
				' without it the right-hand side of the term would not be a parameter reference.
				If Not aspParam.ParameterName.StartsWith("@") _
						Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' Trim removes @ from both ends, so "@fldBatchID" becomes "fldBatchID"; the
				' bracketed name must be an existing BatchFile column or the server rejects the
				' statement.
				lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next aspParam
			' With no parameters no WHERE is added and every row of the table is loaded.
			If lst.Count > 0 Then strCommand &= " WHERE " & Join(lst.ToArray, " AND ")
			Using cmdCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				' Timeout in seconds; every command here uses the same 30.
				cmdCommand.CommandTimeout = 30
				' A SqlParameter already held by another command's collection is rejected by
				' AddRange, so callers need fresh parameter objects for each call.
				cmdCommand.Parameters.AddRange(aspParams)
				Using expAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
					' Rows go into the DataSet table named BatchFile, which the adapter creates if
					' it is missing, and existing contents are not cleared first. The query runs
					' on the caller's connection and transaction, so it sees that transaction's
					' uncommitted changes.
					expAdapter.Fill(dsDataSet, "BatchFile")
				End Using ' expAdapter
			End Using 'cmdCommand
		Catch exc As System.Threading.ThreadAbortException
			' Rethrown as is so a thread abort is not turned into an ordinary application error.
			Throw
		Catch exc As Exception
			' The original exception is kept as InnerException; the parameter-name check above
			' also ends up wrapped here.
			Throw New ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub

	''''<summary>
	''''Fills a data table holding records from the [dbo].[BatchFile] table with the given filter and sort expressions
	''''</summary>
	''''<example>
	''''<code>
	''''Dim dsData As New DataSet
	''''Call clsDbBatchFile.FillSort(dsData, "fldBatchFileID ASC", scnMain, trnTransaction, clsDbBatchFile.ParamfldBatchFileActive(True), clsDbBatchFile.ParamfldBatchID(lngBatchID))
	''''</code>
	''''</example>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		' Same query and filter building as the filter-only Fill; the only extra step is the sort
		' clause.
		Try
			Dim strCommand As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lst As New System.Collections.Generic.List(Of String)
			strCommand = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") _
						Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next aspParam
			If lst.Count > 0 Then strCommand &= " WHERE " & Join(lst.ToArray, " AND ")
			' ORDER BY is appended after any WHERE, as SQL requires; the sort text is whatever
			' OrderByTerm returns for strOrderBy.
			strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				Using expAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
					expAdapter.Fill(dsDataSet, "BatchFile")
				End Using ' expAdapter
			End Using 'cmdCommand
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub

	''''<summary>
	''''Fills a data table holding records from the [dbo].[BatchFile] table with the given filter expressions; the LIKE operator is used on all fields that have been given strings
	''''</summary>
	''''<example>
	''''<code>
	''''Dim dsData As New DataSet
	''''Call clsDbBatchFile.FillLike(dsData, scnMain, trnTransaction, clsDbBatchFile.LikeParamfldBatchFileName("abc"), clsDbBatchFile.ParamfldBatchID(lngBatchID))
	''''</code>
	''''</example>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		' Same as Fill except that string-valued parameters are compared with LIKE.
		Try
			Dim strCommand As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lst As New System.Collections.Generic.List(Of String)
			strCommand = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") _
						Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' The choice depends on the value's runtime type, not on which factory made it.
				' LikeParamfldBatchFileName("abc") gives "[fldBatchFileName] LIKE
				' @fldBatchFileName" with "%abc%". A plain ParamfldBatchFileName("abc") also gets
				' LIKE, which then matches only the whole value unless the text itself holds
				' wildcards.
				If TypeOf aspParam.Value Is String Then
					lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					' Non-string values such as Int64 IDs and Boolean flags keep exact equality.
					lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam
			If lst.Count > 0 Then strCommand &= " WHERE " & Join(lst.ToArray, " AND ")
			Using cmdCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				Using expAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
					expAdapter.Fill(dsDataSet, "BatchFile")
				End Using ' expAdapter
			End Using 'cmdCommand
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub

	''''<summary>
	''''Fills a data table holding records from the [dbo].[BatchFile] table with the given filter and sort expressions; the LIKE operator is used on all fields that have been given strings
	''''</summary>
	''''<example>
	''''<code>
	''''Dim dsData As New DataSet
	''''Call clsDbBatchFile.FillLikeSort(dsData, "fldBatchFileID ASC", scnMain, trnTransaction, clsDbBatchFile.LikeParamfldBatchFileName("abc"), clsDbBatchFile.ParamfldBatchID(lngBatchID))
	''''</code>
	''''</example>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		' Combines the LIKE selection of FillLike with the ORDER BY step of FillSort.
		Try
			Dim strCommand As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lst As New System.Collections.Generic.List(Of String)
			strCommand = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") _
						Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam
			If lst.Count > 0 Then strCommand &= " WHERE " & Join(lst.ToArray, " AND ")
			' The sort is added after the LIKE and equality terms, so it orders only the filtered
			' rows.
			strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				Using expAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
					expAdapter.Fill(dsDataSet, "BatchFile")
				End Using ' expAdapter
			End Using 'cmdCommand
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub

	'''<summary>
	'''Fills a data table holding records from the [dbo].[BatchFile] table for the given primary key
	'''</summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal lngfldBatchFileID As Int64)
		Try
			Dim strCommand As String
			' Filters on fldBatchFileID alone, with no other parameters accepted.
			strCommand = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID"
			Using cmdCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' AddWithValue infers BigInt from the Int64 argument, the same type
				' ParamfldBatchFileID sets explicitly.
				cmdCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
				Using expAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
					expAdapter.Fill(dsDataSet, "BatchFile")
				End Using ' expAdapter
			End Using 'cmdCommand
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub
#End Region 'Fill...

#Region "Delete..."
	'''<summary>
	'''Deletes a record from the [dbo].[BatchFile] table by its primary key
	'''</summary>
	Friend Overloads Shared Sub Delete(ByVal lngfldBatchFileID As Int64)
		Try
			Dim strCommand As String
			strCommand = "DELETE FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID"
			' Opens its own connection from modGlobals.Connection.PcsConnectionString, so the
			' delete runs outside any caller transaction and takes effect on its own.
			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdCommand As New SqlClient.SqlCommand(strCommand, scnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
					' The affected-row count is discarded, so deleting an ID that does not exist
					' completes without error.
					cmdCommand.ExecuteNonQuery()
				End Using
				scnConnection.Close()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Delete: Error deleting data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Deletes every row matching all given parameters on its own connection; with no parameters
	''' the statement has no WHERE and removes every row of the table.
	''' </summary>
	Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strCommand As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lst As New System.Collections.Generic.List(Of String)
			strCommand = "DELETE FROM [BatchFile]"
			Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection is opened before the names are validated, so a bad parameter name
				' still opens a connection before the exception disposes it.
				scnConnection.Open()
				For Each aspParam In aspParams
					If Not aspParam.ParameterName.StartsWith("@") _
							Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
					lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				Next aspParam
				If lst.Count > 0 Then strCommand &= " WHERE " & Join(lst.ToArray, " AND ")
				Using cmdCommand As New SqlClient.SqlCommand(strCommand, scnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)
					cmdCommand.ExecuteNonQuery()
				End Using
				scnConnection.Close()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Delete: Error deleting data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub

	'''<summary>
	'''Deletes a record from the [dbo].[BatchFile] table by its primary key
	'''</summary>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal lngfldBatchFileID As Int64)
		Try
			Dim strCommand As String
			strCommand = "DELETE FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID"
			' No transaction is attached, so the caller's connection must already be open and must
			' not have a pending local transaction, or SqlClient refuses to execute; use the
			' transaction overload in that case.
			Using cmdCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
				cmdCommand.ExecuteNonQuery()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Delete: Error deleting data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Same filter building as the standalone filtered Delete but on the caller's connection, which
	''' must be open; passing no parameters removes every row.
	''' </summary>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strCommand As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lst As New System.Collections.Generic.List(Of String)
			strCommand = "DELETE FROM [BatchFile]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") _
						Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next aspParam
			If lst.Count > 0 Then strCommand &= " WHERE " & Join(lst.ToArray, " AND ")
			Using cmdCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				cmdCommand.ExecuteNonQuery()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Delete: Error deleting data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub

	'''<summary>
	'''Deletes a record from the [dbo].[BatchFile] table by its primary key
	'''</summary>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBatchFileID As Int64)
		Try
			Dim strCommand As String
			strCommand = "DELETE FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID"
			' Runs inside the caller's transaction, so the delete is undone if the caller rolls
			' back.
			Using cmdCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
				cmdCommand.ExecuteNonQuery()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Delete: Error deleting data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Filtered delete inside the caller's transaction; the caller owns the commit or rollback and
	''' the connection's lifetime.
	''' </summary>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strCommand As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lst As New System.Collections.Generic.List(Of String)
			strCommand = "DELETE FROM [BatchFile]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") _
						Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next aspParam
			If lst.Count > 0 Then strCommand &= " WHERE " & Join(lst.ToArray, " AND ")
			Using cmdCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				cmdCommand.ExecuteNonQuery()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.Delete: Error deleting data from table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Sub
#End Region 'Delete...

#Region "Lookup..."
	''' <summary>
	''' Finds the first row of an already-loaded table matching all parameters, without going to the
	''' database.
	''' </summary>
	Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtBatchFile, _
			ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrBatchFile
		Dim lst As New System.Collections.Generic.List(Of String)
		Try
			Dim aspParam As SqlClient.SqlParameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") _
						Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' Builds a DataTable.Select expression, not SQL, so values are written as
				' literals. A string "a'b" on "@fldBatchFileName" becomes "fldBatchFileName =
				' 'a''b'". String is tested before IsNumeric because a numeric-looking string such
				' as "42" passes IsNumeric and would lose its quotes.
				If TypeOf aspParam.Value Is String Then
					lst.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf aspParam.Value Is Boolean Then
					' CStr gives True or False, which Select expressions accept as boolean
					' literals.
					lst.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CType(aspParam.Value, Boolean)))
				ElseIf TypeOf aspParam.Value Is Date Then
					' Dates use the #...# literal with invariant month-first formatting and seven
					' fraction digits, so the expression parses the same under any culture.
					lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
				ElseIf IsNumeric(aspParam.Value) Then
					' The invariant number format writes a period as decimal separator, so 1.5
					' stays 1.5 on cultures that use a comma.
					lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
				ElseIf TypeOf aspParam.Value Is Guid Then
					' A Guid is compared as quoted text.
					lst.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
				Else
					' Any other type, including DBNull, stops the lookup with an error naming the
					' type and field.
					Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
				End If
			Next aspParam
			' Terms are joined with AND; with no parameters the filter is empty, Select returns
			' every row, and the first row of the table comes back.
			Dim aDr() As clsDrBatchFile = CType(dtTable.Select(String.Join(" AND ", lst.ToArray)), clsDrBatchFile())
			If aDr Is Nothing Then Return Nothing
			If aDr.Length = 0 Then Return Nothing
			' Only the first match is returned and further matches are ignored; Nothing means no
			' row matched.
			Return aDr(0)
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.LookupDataRowFromTable: Error filtering data in table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Function

	''' <summary>
	''' Returns a new clsDtBatchFile holding copies of all matching rows, leaving dtTable unchanged.
	''' </summary>
	Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtBatchFile, _
			ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtBatchFile
		Dim lst As New System.Collections.Generic.List(Of String)
		Try
			Dim aspParam As SqlClient.SqlParameter
			Dim drTableRow As clsDrBatchFile
			' Created before filtering, so a lookup with no match returns an empty table rather
			' than Nothing.
			Dim dtNewTable As clsDtBatchFile = New clsDtBatchFile
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") _
						Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					' As in LookupDataRowFromTable, strings use =, so a "%...%" value from a
					' LikeParam factory is matched literally here, not as a pattern.
					lst.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf aspParam.Value Is Boolean Then
					lst.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CType(aspParam.Value, Boolean)))
				ElseIf TypeOf aspParam.Value Is Date Then
					lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
				ElseIf IsNumeric(aspParam.Value) Then
					lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
				ElseIf TypeOf aspParam.Value Is Guid Then
					lst.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
				End If
			Next aspParam
			Dim aDr() As clsDrBatchFile = CType(dtTable.Select(String.Join(" AND ", lst.ToArray)), clsDrBatchFile())
			If Not aDr Is Nothing Then
				For Each drTableRow In aDr
					' ImportRow copies values and row state into the new table, so edits to the
					' result do not reach dtTable.
					dtNewTable.ImportRow(drTableRow)
				Next
			End If
			Return dtNewTable
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbBatchFile.LookupDataTableFromTable: Error filtering data in table ""BatchFile"": " & exc.Message, exc)
		End Try
	End Function
#End Region 'Lookup...


#Region "Param..."
	''' <summary>
	''' The parameter name is "@" plus the column name because the Fill, Delete and Lookup builders
	''' derive the column from it; BigInt matches the Int64 ID.
	''' </summary>
	Friend Shared Function ParamfldBatchFileID(ByVal lngfldBatchFileID As Int64) As System.Data.SqlClient.SqlParameter
		Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldBatchFileID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldBatchFileID}
	End Function

	Friend Shared Function ParamfldBatchID(ByVal lngfldBatchID As Int64) As System.Data.SqlClient.SqlParameter
		Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldBatchID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldBatchID}
	End Function

	Friend Shared Function ParamfldBatchFileName(ByVal strfldBatchFileName As String) As System.Data.SqlClient.SqlParameter
		' Raw text as VarChar. Fill and Delete compare it with =, while FillLike and FillLikeSort
		' compare it with LIKE because the value is a String.
		Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldBatchFileName", .SqlDbType = SqlDbType.VarChar, .Value = strfldBatchFileName}
	End Function

	Friend Shared Function LikeParamfldBatchFileName(ByVal strfldBatchFileName As String) As System.Data.SqlClient.SqlParameter
		' The text passes through EscapeLikeWildcards and is wrapped in %, so with FillLike the
		' name matches when it contains the text anywhere.
		Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldBatchFileName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldBatchFileName) & "%"}
	End Function

	Friend Shared Function ParamfldBatchFileActive(ByVal blnfldBatchFileActive As Boolean) As System.Data.SqlClient.SqlParameter
		' Bit parameter; Lookup writes its value as True or False.
		Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldBatchFileActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldBatchFileActive}
	End Function

	Friend Shared Function ParamfldBatchFileDescription(ByVal strfldBatchFileDescription As String) As System.Data.SqlClient.SqlParameter
		Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldBatchFileDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldBatchFileDescription}
	End Function

	Friend Shared Function LikeParamfldBatchFileDescription(ByVal strfldBatchFileDescription As String) As System.Data.SqlClient.SqlParameter
		' Same construction as LikeParamfldBatchFileName, applied to the description column.
		Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldBatchFileDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldBatchFileDescription) & "%"}
	End Function

#End Region ' Param...
End Class
