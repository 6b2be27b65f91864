' Reads, deletes and looks up rows of the Specie table through SqlClient, and builds the typed
' SqlParameter objects those calls take as filters. The filtered Fill, FillLike and Delete
' overloads turn each parameter's name into a column test, so "@fldSpecieCode" becomes
' "[fldSpecieCode] = @fldSpecieCode". The tests are joined with AND, and the same parameter
' objects are attached to the command. The sort variants check the caller's order text against
' SortListOrBlankPattern before splicing it after ORDER BY. The two Lookup functions run no SQL:
' they turn the same kind of parameters into a DataTable.Select expression over a table already
' filled in memory. Every method rethrows ThreadAbortException unchanged and wraps any other
' failure in an ApplicationException that keeps the cause as its inner exception.
Partial Friend NotInheritable Class clsDbSpecie
	
	''' <summary>
	''' Loads every row of Specie, unfiltered and unsorted, into the table named "Specie" inside
	''' dsDataSet, using the caller's connection and transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		'===============================================================================
		' Description: Selects all records
		'    Filtering: none
		'     Sorting: none
		'  Parameters: 0
		'===============================================================================
		Try
			' Every select in this class reads the same five columns in this order, so the
			' resulting DataTable has the same shape whichever overload fills it.
			Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode]" & _
			" FROM [Specie]"
			
			' Passing stTransaction lets the read see rows the caller has changed but not yet
			' committed on that transaction. With Nothing, the command runs outside any
			' transaction.
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' CommandTimeout is in seconds, so a query still running after 30 seconds fails
				' and surfaces as the wrapped ApplicationException below.
				cmdToExecute.CommandTimeout = 30
				
				Using daToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					' If scConnection is closed, Fill opens it and closes it again afterwards. If
					' the "Specie" table already holds rows, they are kept: new rows are appended,
					' or rows are refreshed in place when the table has a primary key.
					daToFill.Fill(dsDataSet, "Specie")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so that an aborting thread is not turned into an ordinary
			' ApplicationException by the handler below.
			Throw
		Catch ex As Exception
			' The original exception becomes InnerException, so the SqlException number and
			' details stay available to callers.
			Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Same unfiltered read as Fill, but with the caller's sort text appended after ORDER BY once
	''' it has passed the pattern check.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		'===============================================================================
		' Description: Selects all records
		'    Filtering: none
		'     Sorting: provided
		'  Parameters: 0
		'===============================================================================
		Try
			' Only column names, each with an optional ASC or DESC, pass, because the sort text is
			' spliced into the SQL rather than sent as a parameter. "[fldSpecieDescription] DESC,
			' fldSpecieCode" passes. Text containing a quote, semicolon, parenthesis or dash is
			' rejected before any SQL is built.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' Throwing inside the Try means this message also reaches the caller wrapped by
				' the generic handler below.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			
			Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode]" & _
			" FROM [Specie]" & _
			" ORDER BY " & OrderByTerm(strOrderBy)
			
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				
				Using daToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					daToFill.Fill(dsDataSet, "Specie")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'===============================================================================
		' Description: Selects records
		'    Filtering: exact match
		'     Sorting: none
		'  Parameters: >= 1
		'===============================================================================
		Try
			Dim strSQL As String
			Dim strWhereParts As New Generic.List(Of String)
			
			
			strSQL = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode]" & _
			" FROM [Specie]"
			
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The parameter name doubles as the column name, so the leading '@' is required to
				' tell the two apart in the generated text.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				
				' Trim removes '@' from both ends of the name, so "@fldAdditionCode" yields the
				' column "[fldAdditionCode]" while the unchanged name stays as the placeholder.
				strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			
			' With an empty parameter array no WHERE is added, and the call returns every row,
			' just like the unfiltered Fill.
			If strWhereParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If
			
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' The caller's parameter objects are attached directly. A SqlParameter still held
				' by another command's collection is rejected here, so fresh parameter objects are
				' needed for each call.
				cmdToExecute.Parameters.AddRange(aspParams)
				
				Using daToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					daToFill.Fill(dsDataSet, "Specie")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Combines the exact-match filter with a caller sort. The WHERE clause is built first because
	''' SQL requires ORDER BY to come after it.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'===============================================================================
		' Description: Selects records
		'    Filtering: exact match
		'     Sorting: provided
		'  Parameters: >= 1
		'===============================================================================
		Try
			Dim strSQL As String
			Dim strWhereParts As New Generic.List(Of String)
			
			
			strSQL = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode]" & _
			" FROM [Specie]"
			
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				
				strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			
			If strWhereParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If
			
			' The parameter names are checked before the sort text, so a call with both a bad name
			' and a bad sort reports the name.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				
				Using daToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					daToFill.Fill(dsDataSet, "Specie")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'===============================================================================
		' Description: Selects records
		'    Filtering: LIKE
		'     Sorting: none
		'  Parameters: >= 1
		'===============================================================================
		Try
			Dim strSQL As String
			Dim strWhereParts As New Generic.List(Of String)
			
			
			strSQL = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode]" & _
			" FROM [Specie]"
			
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				
				' The choice depends on the parameter's runtime Value. A Boolean or Int16
				' parameter still uses "=", and a string value without wildcards makes LIKE match
				' the column value as a whole.
				If TypeOf (spParam.Value) Is String Then
					strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			
			If strWhereParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If
			
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				
				Using daToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					daToFill.Fill(dsDataSet, "Specie")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' LIKE filtering plus caller sort: WHERE parts are built as in FillLike, then the sort text is
	''' checked and appended.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'===============================================================================
		' Description: Selects records
		'    Filtering: LIKE
		'     Sorting: provided
		'  Parameters: >= 1
		'===============================================================================
		Try
			Dim strSQL As String
			Dim strWhereParts As New Generic.List(Of String)
			
			
			strSQL = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode]" & _
			" FROM [Specie]"
			
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				
				If TypeOf (spParam.Value) Is String Then
					strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			
			If strWhereParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If
			
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				
				Using daToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					daToFill.Fill(dsDataSet, "Specie")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Primary-key lookup: at most one row is added to the "Specie" table, and none when no row has
	''' that code.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal shtfldSpecieCode As Int16)
		'===============================================================================
		' Description: Selects a single record
		'    Filtering: exact match on primary key
		'     Sorting: none
		'  Parameters: 1
		'===============================================================================
		Try
			Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode]" & _
			" FROM [Specie]" & _
			" WHERE [fldSpecieCode] = @fldSpecieCode"
			
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Int16 argument, giving a SmallInt
				' parameter like the one ParamfldSpecieCode builds.
				cmdToExecute.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
				
				Using daToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					daToFill.Fill(dsDataSet, "Specie")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Opens and closes its own connection, so the delete is not part of any caller transaction and
	''' takes effect as soon as the statement completes.
	''' </summary>
	Friend Shared Sub Delete(ByVal shtfldSpecieCode As Int16)
		'===============================================================================
		' Description: Removes a record from the database
		'    Table(s): Specie
		'  Parameters: 1
		'===============================================================================
		Try
			Dim strSQL As String = "DELETE FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode"
            
			' The connection string comes from Connection.PcsConnectionString, so this overload
			' always targets that database regardless of any connection the caller holds.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
					
					' The affected-row count is discarded, so deleting a code that does not exist
					' completes without error.
					cmdToExecute.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Deletes every row matching all supplied parameters, on its own connection. With an empty
	''' parameter array no WHERE is added and the statement deletes every row of Specie.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'===============================================================================
		' Description: Removes selected records from the database
		'    Filtering: exact match
		'    Table(s): Specie
		'  Parameters: >= 1
		'===============================================================================
		Try
			Dim strSQL As String
			Dim strWhereParts As New Generic.List(Of String)
			
			
			strSQL = "DELETE FROM [Specie]"
			
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' The connection is opened before the parameter names are checked. A bad name
				' therefore throws with the connection open, and the Using block closes it on the
				' way out.
				scConnection.Open()
				For Each spParam As SqlClient.SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					
					strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				Next
				
				' The DELETE gets its filter only here. Zero parameters leave the statement
				' unrestricted.
				If strWhereParts.Count > 0 Then
					strSQL = strSQL & " WHERE " & Join(strWhereParts.ToArray, " AND ")
				End If
				
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					
					cmdToExecute.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Uses the caller's connection, which must already be open because ExecuteNonQuery does not
	''' open it. SqlClient rejects this command if that connection has a pending local transaction,
	''' because no transaction is attached; the overload that takes stTransaction is needed then.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal shtfldSpecieCode As Int16)
		'===============================================================================
		' Description: Removes a record from the database
		'    Table(s): Specie
		'  Parameters: 1
		'===============================================================================
		Try
			Dim strSQL As String = "DELETE FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode"
			
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
				
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Multi-parameter delete on the caller's open connection without a transaction. As in the
	''' other Delete overloads, an empty parameter array removes all rows.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'===============================================================================
		' Description: Removes selected records from the database
		'    Filtering: exact match
		'    Table(s): Specie
		'  Parameters: >= 1
		'===============================================================================
		Try
			Dim strSQL As String
			Dim strWhereParts As New Generic.List(Of String)
			
			
			strSQL = "DELETE FROM [Specie]"
			
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				
				strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			
			If strWhereParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If
			
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Runs the delete inside the caller's transaction, so the row is removed only if the caller
	''' commits, and it comes back on rollback.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal shtfldSpecieCode As Int16)
		'===============================================================================
		' Description: Removes a record from the database
		'    Table(s): Specie
		'  Parameters: 1
		'===============================================================================
		Try
			Dim strSQL As String = "DELETE FROM [Specie] WHERE [fldSpecieCode] = @fldSpecieCode"
			
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
				
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Filtered delete inside the caller's transaction, built the same way as the exact-match Fill.
	''' Zero parameters delete every row, subject to the caller's commit.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'===============================================================================
		' Description: Removes selected records from the database
		'    Filtering: exact match
		'    Table(s): Specie
		'  Parameters: >= 1
		'===============================================================================
		Try
			Dim strSQL As String
			Dim strWhereParts As New Generic.List(Of String)
			
			
			strSQL = "DELETE FROM [Specie]"
			
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				
				strWhereParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			
			If strWhereParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If
			
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.Delete: Error deleting data from table ""Specie"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Searches rows already loaded in dtTable, with no database access, and returns the first row
	''' matching every parameter, or Nothing when none match. Each parameter becomes one
	''' DataTable.Select term, and the terms are joined with AND.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbSpecie.clsDtSpecie, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSpecie.clsDrSpecie
		'===============================================================================
		' Description: From a data table, locates a single record
		'    Filtering: selects records matching provided parameters in memory
		'  Parameters: >= 1
		'===============================================================================
		Dim strFilterParts As New Generic.List(Of String)
		
		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				
				' String is tested before IsNumeric, so a text value such as "12" is quoted as a
				' string rather than compared as a number.
				If TypeOf (spParam.Value) Is String Then
					' Single quotes are doubled for the Select expression syntax. A value of
					' O'Neil becomes "fldSpecieDescription = 'O''Neil'".
					strFilterParts.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, String).Replace("'", "''") & "'")
					
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					' Concatenating a Boolean yields "True" or "False", which the Select
					' expression syntax reads as Boolean literals, e.g. "fldSpecieActive = True".
					strFilterParts.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
					
				ElseIf TypeOf (spParam.Value) Is Date Then
					' Dates are written between '#' signs in a fixed month-first invariant format,
					' so the filter reads the same under any current culture setting.
					strFilterParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
					
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant number format keeps a '.' decimal separator, so an Int16 of 7
					' gives "fldSpecieCode = 7" and decimals are not written with a comma.
					strFilterParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
					
				ElseIf TypeOf (spParam.Value) Is System.Guid Then
					' Guids are compared as quoted text.
					strFilterParts.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, Guid).ToString() & "'")
					
				Else
					
					' Any other value type is refused, including DBNull.Value from a parameter
					' with no value, such as ParamfldSpeciesButtonsSet(Nothing), so a NULL column
					' cannot be looked up here.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
					
				End If
			Next
			
			' With an empty parameter array the joined filter is empty, and Select then returns
			' every row, so the first row of the table is returned.
			Dim drFound() As clsDbSpecie.clsDrSpecie = DirectCast(dtTable.Select(String.Join(" AND ", strFilterParts.ToArray)), clsDbSpecie.clsDrSpecie())
			
			' Only the first match is returned, and any further matches are ignored.
			If drFound Is Nothing OrElse drFound.Length = 0 Then
				
				Return Nothing
			Else
				
				Return drFound(0)
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.LookupDataRowFromTable: Error filtering data in table ""Specie"": " & ex.Message, ex)
		End Try
	End Function
	
	''' <summary>
	''' Same filter building as LookupDataRowFromTable, but copies every matching row into a new
	''' clsDtSpecie. With no matches it returns an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbSpecie.clsDtSpecie, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSpecie.clsDtSpecie
		'===============================================================================
		' Description: From a data table, selects records matching specified parameters
		'    Filtering: selects records matching provided parameters in memory
		'  Parameters: >= 1
		'===============================================================================
		Dim strFilterParts As New Generic.List(Of String)
		
		Dim dtResult As clsDbSpecie.clsDtSpecie
		Try
			' A separate table is created, so rows in the result are copies and edits to them do
			' not change dtTable.
			dtResult = New clsDbSpecie.clsDtSpecie()
			For Each spParam As SqlClient.SqlParameter In aspParams
				
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				
				If TypeOf (spParam.Value) Is String Then
					strFilterParts.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, String).Replace("'", "''") & "'")
					
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					strFilterParts.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
					
				ElseIf TypeOf (spParam.Value) Is Date Then
					strFilterParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, (spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#"), spParam.Value))
					
				ElseIf IsNumeric(spParam.Value) Then
					strFilterParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, (spParam.ParameterName.Substring(1) & " = {0}"), spParam.Value))
					
				ElseIf TypeOf (spParam.Value) Is System.Guid Then
					strFilterParts.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, Guid).ToString() & "'")
					
				Else
					
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
					
				End If
				
			Next
			
			Dim drFound() As clsDbSpecie.clsDrSpecie = DirectCast(dtTable.Select(String.Join(" AND ", strFilterParts.ToArray)), clsDbSpecie.clsDrSpecie())
			
			If drFound IsNot Nothing Then
				For Each drCurrent As clsDbSpecie.clsDrSpecie In drFound
					
					' ImportRow copies each row's values together with its row state and original
					' values, so a row that was modified in dtTable is still marked modified in
					' the result.
					dtResult.ImportRow(drCurrent)
				Next
				
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.LookupDataTableFromTable: Error filtering data in table ""Specie"": " & ex.Message, ex)
		End Try
		
		' Reached only when no exception occurred, so the returned table is always initialised.
		Return dtResult
	End Function
	
	''' <summary>
	''' SmallInt matches the Int16 argument, and the name carries the '@' that the Fill, Delete and
	''' Lookup methods require and strip to find the column.
	''' </summary>
	Friend Shared Function ParamfldSpecieCode(ByVal shtfldSpecieCode As Int16) As SqlClient.SqlParameter
		'===============================================================================
		' Description: Formats a SqlParameter for table field [Specie].[fldSpecieCode]
		'===============================================================================
		Return New SqlClient.SqlParameter With {.ParameterName="@fldSpecieCode", .SqlDbType=SqlDbType.SmallInt, .Value=shtfldSpecieCode}
		
	End Function
	
	''' <summary>
	''' Unlike ParamfldAdditionCode, a Nothing argument is not converted to DBNull.Value here, so
	''' the parameter's Value is left as Nothing.
	''' </summary>
	Friend Shared Function ParamfldSpecieDescription(ByVal strfldSpecieDescription As String) As SqlClient.SqlParameter
		'===============================================================================
		' Description: Formats a SqlParameter for table field [Specie].[fldSpecieDescription]
		'===============================================================================
		Return New SqlClient.SqlParameter With {.ParameterName="@fldSpecieDescription", .SqlDbType=SqlDbType.VarChar, .Value=strfldSpecieDescription}
		
	End Function
	
	''' <summary>
	''' Puts '%' on both sides of EscapeLikeWildcards' result. Used with FillLike or FillLikeSort,
	''' this makes the description match anywhere in the column.
	''' </summary>
	Friend Shared Function LikeParamfldSpecieDescription(ByVal strfldSpecieDescription As String) As SqlClient.SqlParameter
		'===============================================================================
		' Description: Formats a SqlParameter for table field [Specie].[fldSpecieDescription]
		'===============================================================================
		Return New SqlClient.SqlParameter With {.ParameterName="@fldSpecieDescription", .SqlDbType=SqlDbType.VarChar, .Value="%" & EscapeLikeWildcards(strfldSpecieDescription) & "%"}
		
	End Function
	
	''' <summary>
	''' Takes a Nullable so that a missing value can be sent as SQL NULL.
	''' </summary>
	Friend Shared Function ParamfldSpeciesButtonsSet(ByVal shtfldSpeciesButtonsSet As Nullable(Of Int16)) As SqlClient.SqlParameter
		'===============================================================================
		' Description: Formats a SqlParameter for table field [Specie].[fldSpeciesButtonsSet]
		'===============================================================================
		Dim pReturn As SqlClient.SqlParameter = New SqlClient.SqlParameter
		
		pReturn.ParameterName = "@fldSpeciesButtonsSet"
		pReturn.SqlDbType = SqlDbType.SmallInt
		' Without a value the parameter carries DBNull.Value. With the usual ANSI_NULLS ON, the "=
		' @fldSpeciesButtonsSet" test the filter builders generate then matches no rows.
		If (Not shtfldSpeciesButtonsSet.HasValue) Then
			pReturn.Value = DBNull.Value
		Else
			pReturn.Value = shtfldSpeciesButtonsSet
		End If
		
		Return pReturn
		
	End Function
	
	''' <summary>
	''' Bit maps True to 1 and False to 0 on the server side.
	''' </summary>
	Friend Shared Function ParamfldSpecieActive(ByVal blnfldSpecieActive As Boolean) As SqlClient.SqlParameter
		'===============================================================================
		' Description: Formats a SqlParameter for table field [Specie].[fldSpecieActive]
		'===============================================================================
		Return New SqlClient.SqlParameter With {.ParameterName="@fldSpecieActive", .SqlDbType=SqlDbType.Bit, .Value=blnfldSpecieActive}
		
	End Function
	
	Friend Shared Function ParamfldAdditionCode(ByVal strfldAdditionCode As String) As SqlClient.SqlParameter
		'===============================================================================
		' Description: Formats a SqlParameter for table field [Specie].[fldAdditionCode]
		'===============================================================================
		Dim pReturn As SqlClient.SqlParameter = New SqlClient.SqlParameter
		
		pReturn.ParameterName = "@fldAdditionCode"
		pReturn.SqlDbType = SqlDbType.NVarChar
		' Nothing becomes DBNull.Value, so the parameter is still sent and carries SQL NULL, with
		' the same no-match effect under "=" as for fldSpeciesButtonsSet.
		If (strfldAdditionCode Is Nothing) Then
			pReturn.Value = DBNull.Value
		Else
			pReturn.Value = strfldAdditionCode
		End If
		
		Return pReturn
		
	End Function
	
	''' <summary>
	''' Same '%' wrapping as LikeParamfldSpecieDescription, but typed NVarChar for the
	''' fldAdditionCode column.
	''' </summary>
	Friend Shared Function LikeParamfldAdditionCode(ByVal strfldAdditionCode As String) As SqlClient.SqlParameter
		'===============================================================================
		' Description: Formats a SqlParameter for table field [Specie].[fldAdditionCode]
		'===============================================================================
		Return New SqlClient.SqlParameter With {.ParameterName="@fldAdditionCode", .SqlDbType=SqlDbType.NVarChar, .Value="%" & EscapeLikeWildcards(strfldAdditionCode) & "%"}
		
	End Function
	
End Class
