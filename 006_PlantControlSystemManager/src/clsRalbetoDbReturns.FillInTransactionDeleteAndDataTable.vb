' Reads, deletes and filters rows of the Returns table and builds the SqlParameter objects those
' methods take. Every filtering method strips the leading '@' from each parameter name and uses
' the rest as the column name, so the Param* and LikeParam* builders plug straight into FillLike,
' FillLikeSort, the Delete overloads and the two Lookup functions. The SQL methods either use a
' caller's connection (and, for some overloads, its transaction) or open their own from
' modGlobals. Each wraps any failure other than ThreadAbortException in an ApplicationException
' whose message is prefixed with the method name. The nested typed table holds Returns rows so the
' Lookup functions can search them in memory without going to the database.
Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbReturns

	''' <summary>Fills a DataSet with a set of records from table Returns.</summary>
	''' <param name="dsDataSet">A DataSet to receive the records.</param>
	''' <param name="aspParams">An array of SqlParameters to define the WHERE clause.</param>
	''' <remarks>If no WHERE parameters are passed, the entire table is selected.</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim lstrFilter As New List(Of String)
			Dim pParam As SqlParameter

			strSQL = "" & _
				"SELECT " & _
					"[ReturnID], " & _
					"[VehicleID], " & _
					"[EmployeeID], " & _
					"[InvoiceNo], " & _
					"[TimeStamp], " & _
					"[CartonCount], " & _
					"[HookCount], " & _
					"[Notes], " & _
					"[Emailed], " & _
					"[FailureReason], " & _
					"[CompanyName] " & _
				"FROM [Returns]" & _
				""
			' Each parameter adds one condition, and the conditions are ANDed. A String value is
			' compared with LIKE, so a LikeParam* value such as "%10%" matches anywhere in the
			' column. Any other value is compared with =. For example, ParamVehicleID(7) plus
			' LikeParamNotes("x") gives "WHERE [VehicleID] = @VehicleID AND [Notes] LIKE @Notes".
			' An exact ParamInvoiceNo value is also a String, so it too goes through LIKE, and any
			' % or _ in it acts as a wildcard.
			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				If TypeOf (pParam.Value) Is String Then
					' Trim removes '@' from both ends of the name, so "@InvoiceNo" becomes the
					' column [InvoiceNo].
					lstrFilter.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
					lstrFilter.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
				End If
			Next
			' With no parameters no WHERE clause is added, and every row of Returns is selected.
			If lstrFilter.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrFilter.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' The timeout is in seconds.
				cmdToExecute.CommandTimeout = 15
				' The values travel as command parameters rather than being spliced into the SQL
				' text; only the column names come from the parameter names.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adapter As New SqlDataAdapter(cmdToExecute)
					' The adapter creates the "Returns" table in the DataSet if it is absent.
					' Otherwise it loads into the existing table, so calling this repeatedly on
					' one DataSet accumulates rows unless the table has a primary key that lets
					' matching rows be refreshed.
					adapter.Fill(dsDataSet, "Returns")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so that it is not disguised as a data error.
			Throw
		Catch ex As Exception
			' The message prefix reads "Fill" even though the failure came from FillLike.
			Throw New ApplicationException("clsRalbetoDbReturns.Fill: " & _
				"Error retrieving data from table ""Returns"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>Fills a DataSet with a set of records from table Returns.</summary>
	''' <param name="dsDataSet">A DataSet to receive the records.</param>
	''' <param name="strOrderBy">Field(s) to order by</param>
	''' <param name="aspParams">An array of SqlParameters to define the WHERE clause.</param>
	''' <remarks>If no WHERE parameters are passed, the entire table is selected.</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
								   ByVal strOrderBy As String, _
								   ByVal scConnection As SqlConnection, _
								   ByVal stTransaction As SqlTransaction, _
								   ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim lstrFilter As New List(Of String)
			Dim pParam As SqlParameter

			strSQL = "" & _
				"SELECT " & _
					"[ReturnID], " & _
					"[VehicleID], " & _
					"[EmployeeID], " & _
					"[InvoiceNo], " & _
					"[TimeStamp], " & _
					"[CartonCount], " & _
					"[HookCount], " & _
					"[Notes], " & _
					"[Emailed], " & _
					"[FailureReason], " & _
					"[CompanyName] " & _
				"FROM [Returns]" & _
				""
			' Conditions are built exactly as in FillLike: String values are compared with LIKE,
			' everything else with =, and all conditions are joined with AND.
			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				If TypeOf (pParam.Value) Is String Then
					lstrFilter.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
					lstrFilter.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
				End If
			Next
			If lstrFilter.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrFilter.ToArray(), " AND ")
			End If
			' ORDER BY is always appended, after any WHERE clause. Whatever OrderByTerm returns
			' for strOrderBy is placed in the SQL text verbatim.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adapter As New SqlDataAdapter(cmdToExecute)
					adapter.Fill(dsDataSet, "Returns")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Fill: " & _
				"Error retrieving data from table ""Returns"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>Fills a DataSet with a record from table Returns.</summary>
	''' <param name="dsDataSet">A DataSet to receive the record.</param>
	''' <param name="intReturnID">Primary key value.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
						   ByVal scConnection As SqlConnection, _
						   ByVal stTransaction As SqlTransaction, _
						   ByVal intReturnID As Integer)
		Try

			Dim strSQL As String

			strSQL = "" & _
				"SELECT " & _
					"[ReturnID], " & _
					"[VehicleID], " & _
					"[EmployeeID], " & _
					"[InvoiceNo], " & _
					"[TimeStamp], " & _
					"[CartonCount], " & _
					"[HookCount], " & _
					"[Notes], " & _
					"[Emailed], " & _
					"[FailureReason], " & _
					"[CompanyName] " & _
				"FROM [Returns] " & _
				"WHERE [ReturnID] = @ReturnID" & _
				""
			' The command runs on the caller's connection inside stTransaction, so it sees that
			' transaction's uncommitted changes.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				' AddWithValue infers an Int parameter from the Integer argument. If no row has
				' this key, the Fill call simply adds no rows.
				cmdToExecute.Parameters.AddWithValue("@ReturnID", intReturnID)
				Using adapter As New SqlDataAdapter(cmdToExecute)
					adapter.Fill(dsDataSet, "Returns")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Fill: " & _
				"Error retrieving data from table ""Returns"": " & ex.Message, ex)
		End Try

	End Sub


	' Delete functions


	''' <summary>Deletes a record from table Returns by its primary key.</summary>
	''' <param name="intReturnID">Primary key value.</param>
	Friend Shared Sub Delete(ByVal intReturnID As Integer)
		Try

			Dim strSQL As String

			' This overload opens and closes its own connection, so the delete commits on its own
			' and is not part of any transaction the caller holds.
			strSQL = "DELETE FROM [Returns] WHERE [ReturnID] = @ReturnID"

			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 15
					cmdToExecute.Parameters.AddWithValue("@ReturnID", intReturnID)
					' No error is raised when no row matches; the affected-row count is discarded.
					cmdToExecute.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Delete: " & _
				"Error deleting data from table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>Deletes the records from table Returns that match the given parameters.</summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim strSQL As String
			Dim lstrFilter As New List(Of String)
			Dim pParam As SqlParameter

			' Delete conditions are always equality, even for String values. A LikeParam* value is
			' therefore compared literally, percent signs included.
			strSQL = "DELETE FROM [Returns]"
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				' The names are checked only after the connection is open. A bad name still closes
				' the connection, because the Using block disposes it on the way out.
				For Each pParam In aspParams
					If Not pParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
					End If
					lstrFilter.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
				Next
				' Passing no parameters leaves the statement as "DELETE FROM [Returns]", which
				' removes every row in the table.
				If lstrFilter.Count > 0 Then
					strSQL &= " WHERE " & Join(lstrFilter.ToArray(), " AND ")
				End If
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 15
					cmdToExecute.Parameters.AddRange(aspParams)
					cmdToExecute.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Delete: " & _
				"Error deleting data from table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>Deletes a record from table Returns by its primary key.</summary>
	''' <param name="intReturnID">Primary key value.</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
							 ByVal intReturnID As Integer)
		Try

			Dim strSQL As String

			strSQL = "DELETE FROM [Returns] WHERE [ReturnID] = @ReturnID"

			' The caller's connection must already be open. No transaction is set on this command,
			' so when one is active the overload that takes stTransaction is the one to use.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddWithValue("@ReturnID", intReturnID)
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Delete: " & _
				"Error deleting data from table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>Deletes the records from table Returns that match the given parameters.</summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
							 ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim strSQL As String
			Dim lstrFilter As New List(Of String)
			Dim pParam As SqlParameter

			strSQL = "DELETE FROM [Returns]"
			' The conditions are built as in the self-connecting overload: equality only, joined
			' with AND. With no parameters every row is deleted.
			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				lstrFilter.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next
			If lstrFilter.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrFilter.ToArray(), " AND ")
			End If
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Delete: " & _
				"Error deleting data from table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>Deletes a record from table Returns by its primary key.</summary>
	''' <param name="intReturnID">Primary key value.</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
							 ByVal stTransaction As SqlTransaction, _
							 ByVal intReturnID As Integer)
		Try

			Dim strSQL As String

			strSQL = "DELETE FROM [Returns] WHERE [ReturnID] = @ReturnID"

			' stTransaction must belong to scConnection. The delete becomes permanent only when
			' the caller commits that transaction.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddWithValue("@ReturnID", intReturnID)
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Delete: " & _
				"Error deleting data from table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>Deletes the records from table Returns that match the given parameters.</summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
							 ByVal stTransaction As SqlTransaction, _
							 ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim strSQL As String
			Dim lstrFilter As New List(Of String)
			Dim pParam As SqlParameter

			strSQL = "DELETE FROM [Returns]"
			' The conditions are built as in the other parameter overloads: equality only. An
			' empty list deletes all rows within the caller's transaction.
			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				lstrFilter.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next
			If lstrFilter.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrFilter.ToArray(), " AND ")
			End If
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Delete: " & _
				"Error deleting data from table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub


	' Lookup functions


	''' <summary>Returns a clsRalbetoDbReturns.clsRalbetoDrReturns from table Returns.</summary>
	Friend Shared Function LookupDataRowFromTable( _
				ByVal dtTable As clsRalbetoDtReturns, _
				ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrReturns

		Dim lstrFilters As New List(Of String)
		Dim pParam As SqlParameter
		Dim adrResult() As clsRalbetoDrReturns
		Dim drResult As clsRalbetoDrReturns

		Try

			' The parameters are turned into a DataTable.Select filter expression that is
			' evaluated against rows already in memory; nothing is sent to the database. Here
			' Substring(1) drops just the first character, and column names are left unbracketed.
			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' String is tested before IsNumeric because IsNumeric("42") is True, and the value
				' must stay quoted so it is compared as text. Embedded quotes are doubled, so
				' "O'Neil" becomes 'O''Neil'.
				If TypeOf (pParam.Value) Is String Then
					lstrFilters.Add(pParam.ParameterName.Substring(1) & " = '" & CStr(pParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf (pParam.Value) Is Boolean Then
					' CStr of a Boolean gives "True" or "False", which the filter syntax accepts.
					lstrFilters.Add(pParam.ParameterName.Substring(1) & " = " & CStr(CBool(pParam.Value)))
				ElseIf TypeOf (pParam.Value) Is Date Then
					' The date is written as a #...# literal in invariant month/day order, down to
					' seven fractional digits, so the current culture cannot reorder it.
					lstrFilters.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, pParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pParam.Value))
				ElseIf IsNumeric(pParam.Value) Then
					' The invariant culture keeps '.' as the decimal separator; 2.5 stays "2.5"
					' even under a culture that writes "2,5".
					lstrFilters.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, pParam.ParameterName.Substring(1) & " = {0}", pParam.Value))
				ElseIf TypeOf (pParam.Value) Is Guid Then
					lstrFilters.Add(pParam.ParameterName.Substring(1) & " = '" & pParam.Value.ToString() & "'")
				Else
					' Any value type not handled above stops the lookup rather than producing a
					' filter that might silently fail to match.
					Throw New ApplicationException("Cannot select by data type '" & pParam.Value.GetType().ToString() & "' on field [" & pParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' The conditions are joined with AND and always use =, never LIKE, so LikeParam*
			' values match only text that literally contains the % signs. An empty parameter list
			' gives an empty filter, and Select then returns every row.
			adrResult = DirectCast(dtTable.Select(String.Join(" AND ", lstrFilters.ToArray())), clsRalbetoDrReturns())
			If ((adrResult Is Nothing) OrElse (adrResult.Length = 0)) Then
				Return Nothing
			Else
				' Only the first row in Select's result is returned. Any further matches are
				' ignored.
				drResult = adrResult(0)
				Return drResult
			End If

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.LookupDataRowFromTable: " & _
				"Error filtering data in table ""Returns"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Returns a filtered clsRalbetoDbReturns.clsRalbetoDtReturns from table Returns.</summary>
	Friend Shared Function LookupDataTableFromTable( _
						ByVal dtTable As clsRalbetoDtReturns, _
						ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns


		Dim dtFiltered As clsRalbetoDtReturns
		Dim lstrFilters As New List(Of String)
		Dim pParam As SqlParameter
		Dim adrResults() As clsRalbetoDrReturns
		Dim drResult As clsRalbetoDrReturns

		Try

			' The result is a new, separate table, so changes made to it do not touch dtTable's
			' rows.
			dtFiltered = New clsRalbetoDtReturns
			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				If TypeOf (pParam.Value) Is String Then
					lstrFilters.Add(pParam.ParameterName.Substring(1) & " = '" & CStr(pParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf (pParam.Value) Is Boolean Then
					lstrFilters.Add(pParam.ParameterName.Substring(1) & " = " & CStr(CBool(pParam.Value)))
				ElseIf TypeOf (pParam.Value) Is Date Then
					' The same type order and formatting rules as in LookupDataRowFromTable apply,
					' so one parameter set filters identically in both functions.
					lstrFilters.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, pParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pParam.Value))
				ElseIf IsNumeric(pParam.Value) Then
					lstrFilters.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, pParam.ParameterName.Substring(1) & " = {0}", pParam.Value))
				ElseIf TypeOf (pParam.Value) Is Guid Then
					lstrFilters.Add(pParam.ParameterName.Substring(1) & " = '" & pParam.Value.ToString() & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & pParam.Value.GetType().ToString() & "' on field [" & pParam.ParameterName.Substring(1) & "]")
				End If
			Next

			adrResults = DirectCast(dtTable.Select(String.Join(" AND ", lstrFilters.ToArray())), clsRalbetoDrReturns())
			If Not adrResults Is Nothing Then
				For Each drResult In adrResults
					' ImportRow copies each row's values and row state into dtFiltered.
					dtFiltered.ImportRow(drResult)
				Next
			End If

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.LookupDataTableFromTable: " & _
				"Error filtering data in table ""Returns"": " & ex.Message, ex)
		End Try
		' This is reached only when no exception occurred. On failure the caller gets the wrapped
		' exception, never a partly filled table.
		Return dtFiltered

	End Function

	''' <summary>
	''' Each builder names its parameter "@" plus the exact column name, which the filtering methods
	''' rely on to turn the parameter back into a column reference.
	''' </summary>
	Friend Shared Function ParamReturnID(ByVal intReturnID As Integer) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@ReturnID", .SqlDbType = SqlDbType.Int, .Value = intReturnID}
	End Function

	Friend Shared Function ParamVehicleID(ByVal intVehicleID As Integer) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@VehicleID", .SqlDbType = SqlDbType.Int, .Value = intVehicleID}
	End Function

	Friend Shared Function ParamEmployeeID(ByVal intEmployeeID As Integer) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@EmployeeID", .SqlDbType = SqlDbType.Int, .Value = intEmployeeID}
	End Function

	Friend Shared Function ParamInvoiceNo(ByVal strInvoiceNo As String) As SqlParameter
		' A Nothing argument is stored as the parameter value as is; it is not converted to DBNull
		' the way FailureReason and CompanyName are.
		Return New SqlParameter With {.ParameterName = "@InvoiceNo", .SqlDbType = SqlDbType.VarChar, .Value = strInvoiceNo}
	End Function

	Friend Shared Function LikeParamInvoiceNo(ByVal strInvoiceNo As String) As SqlParameter
		' Percent signs, underscores and brackets in the search text are bracketed so they
		' match literally: "10%" gives "%10[%]%". The text must not be Nothing, or Replace
		' throws.
		Return New SqlParameter With {.ParameterName = "@InvoiceNo", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strInvoiceNo) & "%"}
	End Function

	Friend Shared Function ParamTimeStamp(ByVal dtTimeStamp As Date) As SqlParameter
		' The value is typed DateTime, so the column comparison follows SQL Server's datetime
		' precision.
		Return New SqlParameter With {.ParameterName = "@TimeStamp", .SqlDbType = SqlDbType.DateTime, .Value = dtTimeStamp}
	End Function

	Friend Shared Function ParamCartonCount(ByVal intCartonCount As Integer) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@CartonCount", .SqlDbType = SqlDbType.Int, .Value = intCartonCount}
	End Function

	Friend Shared Function ParamHookCount(ByVal intHookCount As Integer) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@HookCount", .SqlDbType = SqlDbType.Int, .Value = intHookCount}
	End Function

	Friend Shared Function ParamNotes(ByVal strNotes As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@Notes", .SqlDbType = SqlDbType.VarChar, .Value = strNotes}
	End Function

	Friend Shared Function LikeParamNotes(ByVal strNotes As String) As SqlParameter
		' As with InvoiceNo, the value is wrapped in % so that FillLike matches it anywhere in the
		' column. These LikeParam* builders suit only FillLike and FillLikeSort, because the
		' Delete and Lookup methods compare with =.
		Return New SqlParameter With {.ParameterName = "@Notes", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strNotes) & "%"}
	End Function

	Friend Shared Function ParamEmailed(ByVal blnEmailed As Boolean) As SqlParameter
		' The value is typed Bit. In the Lookup functions the same parameter becomes the filter
		' text "Emailed = True" or "Emailed = False".
		Return New SqlParameter With {.ParameterName = "@Emailed", .SqlDbType = SqlDbType.Bit, .Value = blnEmailed}
	End Function

	Friend Shared Function ParamFailureReason(ByVal strFailureReason As String) As SqlParameter
		Dim objParam As New SqlParameter
		objParam.ParameterName = "@FailureReason"
		objParam.SqlDbType = SqlDbType.VarChar
		' Nothing is mapped to DBNull so that the parameter carries a SQL NULL rather than an
		' unset value.
		If strFailureReason Is Nothing Then
			objParam.Value = System.DBNull.Value
		Else
			objParam.Value = strFailureReason
		End If
		Return objParam
	End Function

	Friend Shared Function LikeParamFailureReason(ByVal strFailureReason As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@FailureReason", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strFailureReason) & "%"}
	End Function

	Friend Shared Function ParamCompanyName(ByVal strCompanyName As String) As SqlParameter
		Dim objParam As New SqlParameter
		objParam.ParameterName = "@CompanyName"
		objParam.SqlDbType = SqlDbType.VarChar
		' Nothing is mapped to DBNull here, in the same way as for FailureReason.
		If strCompanyName Is Nothing Then
			objParam.Value = System.DBNull.Value
		Else
			objParam.Value = strCompanyName
		End If
		Return objParam
	End Function

	Friend Shared Function LikeParamCompanyName(ByVal strCompanyName As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@CompanyName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyName) & "%"}
	End Function

	Partial Friend Class clsRalbetoDtReturns
		Inherits TypedTableBase(Of clsRalbetoDrReturns)

		''' <summary>
		''' These hold the column references that the *Column properties return.
		''' </summary>
		Private m_dcReturnID As DataColumn
		Private m_dcVehicleID As DataColumn
		Private m_dcEmployeeID As DataColumn
		Private m_dcInvoiceNo As DataColumn
		Private m_dcTimeStamp As DataColumn
		Private m_dcCartonCount As DataColumn
		Private m_dcHookCount As DataColumn
		Private m_dcNotes As DataColumn
		Private m_dcEmailed As DataColumn
		Private m_dcFailureReason As DataColumn
		Private m_dcCompanyName As DataColumn

		''' <summary>
		''' The table name is set to "Returns", matching the name the Fill methods load into.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "Returns"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Only the name and table settings are copied from the given table; no columns or rows
		''' are. CaseSensitive, Locale and Namespace are copied only when they differ from the
		''' source DataSet's values, so table.DataSet must not be Nothing.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' This constructor rebuilds the table from serialized data and then runs InitVars.
		''' </summary>
		Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub


		Public ReadOnly Property ReturnIDColumn() As DataColumn
			Get
				Return m_dcReturnID
			End Get
		End Property

		Public ReadOnly Property VehicleIDColumn() As DataColumn
			Get
				Return m_dcVehicleID
			End Get
		End Property

		Public ReadOnly Property EmployeeIDColumn() As DataColumn
			Get
				Return m_dcEmployeeID
			End Get
		End Property

		Public ReadOnly Property InvoiceNoColumn() As DataColumn
			Get
				Return m_dcInvoiceNo
			End Get
		End Property

		Public ReadOnly Property TimeStampColumn() As DataColumn
			Get
				Return m_dcTimeStamp
			End Get
		End Property

		Public ReadOnly Property CartonCountColumn() As DataColumn
			Get
				Return m_dcCartonCount
			End Get
		End Property

		Public ReadOnly Property HookCountColumn() As DataColumn
			Get
				Return m_dcHookCount
			End Get
		End Property

		Public ReadOnly Property NotesColumn() As DataColumn
			Get
				Return m_dcNotes
			End Get
		End Property

		Public ReadOnly Property EmailedColumn() As DataColumn
			Get
				Return m_dcEmailed
			End Get
		End Property

		Public ReadOnly Property FailureReasonColumn() As DataColumn
			Get
				Return m_dcFailureReason
			End Get
		End Property

		Public ReadOnly Property CompanyNameColumn() As DataColumn
			Get
				Return m_dcCompanyName
			End Get
		End Property

		''' <summary>
		''' The count is read live from Rows, so it reflects rows added or removed since the last
		''' call.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrReturns
			Get
				' The cast assumes every row in this table is a clsRalbetoDrReturns. An index
				' outside 0 to Count - 1 throws.
				Return CType(Me.Rows(index), clsRalbetoDrReturns)
			End Get
		End Property

		''' <summary>
		''' These events share one handler type, ReturnsRowChangeEventHandler, for the changing,
		''' changed, deleting and deleted notifications.
		''' </summary>
		Public Event ReturnsRowChanging As ReturnsRowChangeEventHandler
		Public Event ReturnsRowChanged As ReturnsRowChangeEventHandler
		Public Event ReturnsRowDeleting As ReturnsRowChangeEventHandler
		Public Event ReturnsRowDeleted As ReturnsRowChangeEventHandler

	End Class

End Class
