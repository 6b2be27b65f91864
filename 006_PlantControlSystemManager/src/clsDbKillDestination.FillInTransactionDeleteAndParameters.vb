' Reads, deletes and filters rows of the KillDestination table through ADO.NET, and builds the
' typed SqlParameter objects those calls take. The Fill methods load rows into a caller's DataSet
' under the table name "KillDestination", which matches the TableName set in the
' clsDtKillDestination constructor. The Delete overloads either open their own connection or run
' on a caller's connection and optional transaction. The Lookup methods filter rows already loaded
' into a clsDtKillDestination in memory, without a database call. Throughout, a parameter's name
' minus its leading '@' is used as the column name, so the Param and LikeParam builders define
' which columns can be filtered.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbKillDestination
#Region "Methods"

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
																 ByVal strOrderBy As String, _
																 ByVal scConnection As SqlConnection, _
																 ByVal stTransaction As SqlTransaction, _
																 ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Collects one condition per parameter; the conditions are joined with AND below.
			Dim aList As New List(Of String)
			Dim strSQL As String = _
					"SELECT " & _
					"[fldKillDestinationID], " & _
					"[fldKillDestinationCode], " & _
					"[fldKillDestinationName], " & _
					"[fldKillDestinationAddress], " & _
					"[fldKillDestinationCity], " & _
					"[fldKillDestinationState], " & _
					"[fldKillDestinationPostcode], " & _
					"[fldKillDestinationTel], " & _
					"[fldKillDestinationActive], " & _
					"[fldKillDestinationFax], " & _
					"[fldKillDestinationEmail], " & _
					"[fldKillDestinationWeb], " & _
					"[fldKillDestinationABN], " & _
					"[fldKillDestinationContact1], " & _
					"[fldKillDestinationContact2] " & _
					"FROM [KillDestination]"

			For Each spParam As SqlParameter In aspParams
				' The check is inside the Try, so this exception reaches the general Catch and
				' comes back wrapped in a second ApplicationException with the "Fill" prefix.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The value's runtime type chooses the operator. Every String value uses LIKE,
				' including one from a plain Param method, which has no surrounding % and so is
				' matched against the whole column value. Booleans, numbers and all other types
				' use =. The column name is the parameter name with every leading and trailing '@'
				' trimmed off.
				If TypeOf spParam.Value Is String Then
					aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' With no parameters there is no WHERE clause, and every row of the table is loaded.
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			' The sort text is appended to the SQL, so only column names, each with an optional
			' ASC or DESC, are let through. "[fldKillDestinationName] DESC,
			' fldKillDestinationCode" passes. Text with quotes, semicolons, dashes or parentheses
			' is rejected, and so is an empty string.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' The ORDER BY is always appended, so a sort text that passes the check is required
			' even when no sorting is wanted.
			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The same SqlParameter objects are attached to the command, so the placeholders
				' in the WHERE text bind to them by name.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					' Rows are added to the DataSet table named "KillDestination", and the table
					' is created if the DataSet has none. If the connection is closed, the adapter
					' opens it for the call and closes it again.
					sdaAdapter.Fill(dsDataSet, "KillDestination")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			' Thread aborts are rethrown unchanged, so they are never wrapped like the other
			' errors below.
			Throw
		Catch exp As Exception
			' Wraps any other failure, keeping the original as the inner exception and its message
			' in the text.
			Throw New ApplicationException("clsDbKillDestination.Fill: " & "Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
		End Try
	End Sub
	''' <summary>
	''' Loads the single row whose ID equals lngfldKillDestinationID into the "KillDestination"
	''' table of dsDataSet. If no row matches, nothing is added, and no error is raised.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
												 ByVal scConnection As SqlConnection, _
												 ByVal stTransaction As SqlTransaction, _
												 ByVal lngfldKillDestinationID As Long)
		Try
			Dim strSQL As String = _
					"SELECT " & _
					"[fldKillDestinationID], " & _
					"[fldKillDestinationCode], " & _
					"[fldKillDestinationName], " & _
					"[fldKillDestinationAddress], " & _
					"[fldKillDestinationCity], " & _
					"[fldKillDestinationState], " & _
					"[fldKillDestinationPostcode], " & _
					"[fldKillDestinationTel], " & _
					"[fldKillDestinationActive], " & _
					"[fldKillDestinationFax], " & _
					"[fldKillDestinationEmail], " & _
					"[fldKillDestinationWeb], " & _
					"[fldKillDestinationABN], " & _
					"[fldKillDestinationContact1], " & _
					"[fldKillDestinationContact2] " & _
					"FROM [KillDestination] " & _
					"WHERE [fldKillDestinationID] = @fldKillDestinationID"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' A Long value is inferred as a BigInt parameter, which matches the type used by
				' ParamfldKillDestinationID.
				scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "KillDestination")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbKillDestination.Fill: " & "Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Deletes one row by ID on a connection that is opened and closed here. The delete does not
	''' join any caller's transaction, so it stays in effect even if the caller later rolls back its
	''' own work.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngfldKillDestinationID As Long)
		Try
			Dim strSQL As String = _
					"DELETE FROM [KillDestination] " & _
					"WHERE [fldKillDestinationID] = @fldKillDestinationID"

			' The connection string comes from Connection.PcsConnectionString, and the Using block
			' disposes the connection even when the command throws.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbKillDestination.Delete: " & "Error deleting data from table ""KillDestination"": " & exp.Message, exp)
		End Try
	End Sub
	''' <summary>
	''' Deletes the rows that match all the parameters, on a connection that is opened here. Every
	''' condition uses =, whatever the value's type. A value built by a LikeParam method is
	''' therefore compared literally, % signs included, and not as a pattern.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aList As New List(Of String)
			Dim strSQL As String = _
					"DELETE FROM [KillDestination]"

			' The connection is opened before the parameter names are checked, so a bad name still
			' costs a connection open. The Using block then closes the connection when the
			' exception leaves it.
			Using scConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If

					aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				Next

				' With an empty parameter list no WHERE clause is added, and the statement deletes
				' every row in KillDestination.
				If aList.Count > 0 Then
					strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
				End If

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbKillDestination.Delete: " & "Error deleting data from table ""KillDestination"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Deletes one row by ID on a connection the caller has already opened, and leaves that
	''' connection open. No transaction is passed to the command, so it cannot be used while a
	''' transaction is pending on scConnection.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
												 ByVal lngfldKillDestinationID As Long)
		Try
			Dim strSQL As String = _
					"DELETE FROM [KillDestination] " & _
					"WHERE [fldKillDestinationID] = @fldKillDestinationID"

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbKillDestination.Delete: " & "Error deleting data from table ""KillDestination"": " & exp.Message, exp)
		End Try
	End Sub
	''' <summary>
	''' Deletes the rows that match all the parameters, using = for each, on the caller's open
	''' connection without a transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
													 ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aList As New List(Of String)
			Dim strSQL As String = _
					"DELETE FROM [KillDestination]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' No parameters means an unfiltered DELETE that removes every row.
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbKillDestination.Delete: " & "Error deleting data from table ""KillDestination"": " & exp.Message, exp)
		End Try
	End Sub
	''' <summary>
	''' Deletes one row by ID inside the caller's transaction, so a rollback of stTransaction
	''' restores the row. scConnection must be the connection that owns stTransaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
												 ByVal stTransaction As SqlTransaction, _
												 ByVal lngfldKillDestinationID As Long)
		Try
			Dim strSQL As String = _
					"DELETE FROM [KillDestination] " & _
					"WHERE [fldKillDestinationID] = @fldKillDestinationID"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbKillDestination.Delete: " & "Error deleting data from table ""KillDestination"": " & exp.Message, exp)
		End Try
	End Sub
	''' <summary>
	''' Deletes the rows that match all the parameters inside the caller's transaction, using = for
	''' every condition. If the list is empty, the statement clears the whole table within that
	''' transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
													 ByVal stTransaction As SqlTransaction, _
													 ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aList As New List(Of String)
			Dim strSQL As String = _
					"DELETE FROM [KillDestination]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbKillDestination.Delete: " & "Error deleting data from table ""KillDestination"": " & exp.Message, exp)
		End Try
	End Sub
	''' <summary>
	''' Returns the first row of dtTable that matches every parameter, or Nothing when no row
	''' matches. The parameters are turned into a DataTable.Select filter expression, not into SQL,
	''' so the search reads only rows that are already loaded. With no parameters the filter is
	''' empty, so Select returns every row and the first row of the table is returned.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtKillDestination, _
																								ByVal ParamArray aspParams() As SqlParameter) As clsDrKillDestination
		Dim aList As New List(Of String)
		Try
			Dim drWantedRows As clsDrKillDestination()

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' String is tested first, so a string of digits such as "123" is quoted as text
				' and never reaches the numeric branch. Only the first character is removed to
				' form the column name.
				If TypeOf spParam.Value Is String Then
					' Single quotes are doubled so the value stays inside its quoted literal. For
					' example, the value O'Brien becomes fldKillDestinationName = 'O''Brien'.
					aList.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' Concatenation turns the Boolean into True or False, which the filter
					' expression accepts as Boolean literals.
					aList.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' Dates go between # marks in month/day/year order with invariant formatting,
					' so the machine's regional settings cannot change the text of the filter.
					aList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant number format always writes a '.' as the decimal point. For
					' example, 1234.5 becomes "= 1234.5" even on machines that use a comma.
					aList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					aList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Guid).ToString & "'")
				Else
					' Any value type not handled above stops the lookup. This exception is then
					' wrapped by the Catch at the end of the method.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' The conditions are joined with AND, so a row must satisfy all of them. The result
			' array is cast to the typed row array.
			drWantedRows = CType(dtTable.Select(String.Join(" AND ", aList.ToArray())), clsDrKillDestination())

			' Only the first match is returned, so when several rows match, the others are
			' silently ignored.
			If drWantedRows Is Nothing OrElse drWantedRows.Length = 0 Then
				Return Nothing
			Else
				Return drWantedRows(0)
			End If
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbKillDestination.LookupDataRowFromTable: " & "Error filtering data in table ""KillDestination"": " & exp.Message, exp)

		End Try
	End Function
	''' <summary>
	''' Returns a new clsDtKillDestination that holds copies of the dtTable rows matching every
	''' parameter. The filter is built the same way as in LookupDataRowFromTable, and an empty
	''' parameter list copies every row. The returned table is empty, not Nothing, when no row
	''' matches.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtKillDestination, _
																									ByVal ParamArray aspParams() As SqlParameter) As clsDtKillDestination
		Dim aList As New List(Of String)
		Try
			Dim drWantedRows As clsDrKillDestination()
			Dim drSingleRow As clsDrKillDestination
			Dim dtReturn As New clsDtKillDestination

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					aList.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					aList.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is DateTime Then
					aList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					aList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Guid).ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			drWantedRows = CType(dtTable.Select(String.Join(" AND ", aList.ToArray())), clsDrKillDestination())

			If Not drWantedRows Is Nothing Then
				For Each drSingleRow In drWantedRows
					' ImportRow copies each row's values and row state into the new table. Editing
					' the returned rows therefore leaves the rows in dtTable unchanged.
					dtReturn.ImportRow(drSingleRow)
				Next
			End If

			Return dtReturn
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbKillDestination.LookupDataTableFromTable: " & "Error filtering data in table ""KillDestination"": " & exp.Message, exp)

		End Try
	End Function

#End Region

#Region "Parameter Creation Methods"

	''' <summary>
	''' Each builder returns a parameter whose name is "@" followed by the column name, since the
	''' Fill, Delete and Lookup methods take the column name from the parameter name. The SqlDbType
	''' is fixed here and not inferred from the value.
	''' </summary>
	Friend Shared Function ParamfldKillDestinationID(ByVal lngfldKillDestinationID As Long) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationID", _
																		.SqlDbType = SqlDbType.BigInt, _
																		.Value = lngfldKillDestinationID}
	End Function
	''' <summary>
	''' Passes the value unchanged. FillLikeSort still compares it with LIKE because it is a String,
	''' while Delete compares it with =.
	''' </summary>
	Friend Shared Function ParamfldKillDestinationCode(ByVal strfldKillDestinationCode As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationCode", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationCode}
	End Function
	''' <summary>
	''' Uses the same parameter name as ParamfldKillDestinationCode, so it filters the same column,
	''' but FillLikeSort turns it into a contains search.
	''' </summary>
	Friend Shared Function LikeParamfldKillDestinationCode(ByVal strfldKillDestinationCode As String) As SqlParameter
		' Wraps the value in % for a contains match and turns % into [%] so a literal percent is
		' searched for: "10%" becomes "%10[%]%". Underscore and [ are bracketed the same
		' way. A Nothing argument throws at Replace.
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationCode", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationCode) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationName(ByVal strfldKillDestinationName As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationName", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationName}
	End Function
	Friend Shared Function LikeParamfldKillDestinationName(ByVal strfldKillDestinationName As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationName", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationName) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationAddress(ByVal strfldKillDestinationAddress As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationAddress", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationAddress}
	End Function
	Friend Shared Function LikeParamfldKillDestinationAddress(ByVal strfldKillDestinationAddress As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationAddress", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationAddress) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationCity(ByVal strfldKillDestinationCity As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationCity", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationCity}
	End Function
	Friend Shared Function LikeParamfldKillDestinationCity(ByVal strfldKillDestinationCity As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationCity", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationCity) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationState(ByVal strfldKillDestinationState As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationState", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationState}
	End Function
	Friend Shared Function LikeParamfldKillDestinationState(ByVal strfldKillDestinationState As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationState", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationState) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationPostcode(ByVal strfldKillDestinationPostcode As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationPostcode", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationPostcode}
	End Function
	Friend Shared Function LikeParamfldKillDestinationPostcode(ByVal strfldKillDestinationPostcode As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationPostcode", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationPostcode) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationTel(ByVal strfldKillDestinationTel As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationTel", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationTel}
	End Function
	Friend Shared Function LikeParamfldKillDestinationTel(ByVal strfldKillDestinationTel As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationTel", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationTel) & "%"}
	End Function
	''' <summary>
	''' This is the only builder for the Active column and it has no Like form. Because its value is
	''' a Boolean, FillLikeSort always compares it with =.
	''' </summary>
	Friend Shared Function ParamfldKillDestinationActive(ByVal blnfldKillDestinationActive As Boolean) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationActive", _
																		.SqlDbType = SqlDbType.Bit, _
																		.Value = blnfldKillDestinationActive}
	End Function
	Friend Shared Function ParamfldKillDestinationFax(ByVal strfldKillDestinationFax As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationFax", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationFax}
	End Function
	Friend Shared Function LikeParamfldKillDestinationFax(ByVal strfldKillDestinationFax As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationFax", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationFax) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationEmail(ByVal strfldKillDestinationEmail As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationEmail", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationEmail}
	End Function
	Friend Shared Function LikeParamfldKillDestinationEmail(ByVal strfldKillDestinationEmail As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationEmail", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationEmail) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationWeb(ByVal strfldKillDestinationWeb As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationWeb", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationWeb}
	End Function
	Friend Shared Function LikeParamfldKillDestinationWeb(ByVal strfldKillDestinationWeb As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationWeb", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationWeb) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationABN(ByVal strfldKillDestinationABN As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationABN", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationABN}
	End Function
	Friend Shared Function LikeParamfldKillDestinationABN(ByVal strfldKillDestinationABN As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationABN", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationABN) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationContact1(ByVal strfldKillDestinationContact1 As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationContact1", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationContact1}
	End Function
	Friend Shared Function LikeParamfldKillDestinationContact1(ByVal strfldKillDestinationContact1 As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationContact1", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationContact1) & "%"}
	End Function
	Friend Shared Function ParamfldKillDestinationContact2(ByVal strfldKillDestinationContact2 As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationContact2", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = strfldKillDestinationContact2}
	End Function
	Friend Shared Function LikeParamfldKillDestinationContact2(ByVal strfldKillDestinationContact2 As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@fldKillDestinationContact2", _
																		.SqlDbType = SqlDbType.VarChar, _
																		.Value = "%" & EscapeLikeWildcards(strfldKillDestinationContact2) & "%"}
	End Function

#End Region

	Partial Friend Class clsDtKillDestination
		Inherits TypedTableBase(Of clsDrKillDestination)

		''' <summary>
		''' Column references, one for each of the fifteen columns in the SELECT lists above, in the
		''' same order.
		''' </summary>
		Private m_dcfldKillDestinationID As DataColumn
		Private m_dcfldKillDestinationCode As DataColumn
		Private m_dcfldKillDestinationName As DataColumn
		Private m_dcfldKillDestinationAddress As DataColumn
		Private m_dcfldKillDestinationCity As DataColumn
		Private m_dcfldKillDestinationState As DataColumn
		Private m_dcfldKillDestinationPostcode As DataColumn
		Private m_dcfldKillDestinationTel As DataColumn
		Private m_dcfldKillDestinationActive As DataColumn
		Private m_dcfldKillDestinationFax As DataColumn
		Private m_dcfldKillDestinationEmail As DataColumn
		Private m_dcfldKillDestinationWeb As DataColumn
		Private m_dcfldKillDestinationABN As DataColumn
		Private m_dcfldKillDestinationContact1 As DataColumn
		Private m_dcfldKillDestinationContact2 As DataColumn

		''' <summary>
		''' The four events cover the changing, changed, deleting and deleted stages of a row and
		''' share one delegate type.
		''' </summary>
		Public Event KillDestinationRowChanging As KillDestinationRowChangeEventHandler
		Public Event KillDestinationRowChanged As KillDestinationRowChangeEventHandler
		Public Event KillDestinationRowDeleting As KillDestinationRowChangeEventHandler
		Public Event KillDestinationRowDeleted As KillDestinationRowChangeEventHandler

#Region "Constructors"

		Public Sub New()
			MyBase.New()

			' The name matches the table name that the Fill methods pass to SqlDataAdapter.Fill.
			' Rows loaded into a DataSet that holds this table therefore land in it, not in a new
			' untyped table.
			Me.TableName = "KillDestination"

			' InitClass runs between BeginInit and EndInit, so the table's setup is treated as one
			' initialization and only completed when EndInit is called.
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

#End Region

	End Class
End Class
