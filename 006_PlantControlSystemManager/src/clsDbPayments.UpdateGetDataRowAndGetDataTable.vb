' Writes and reads rows of the [Payments] table through ADO.NET. The Update overloads fall into
' three groups: one opens its own connection, some use an open connection passed in by the caller,
' and some use that connection plus the caller's transaction. Each Update either sets the three
' fixed columns from arguments, copies them from a clsDrPayments row, or builds its SET list from
' caller parameters whose names double as column names. GetDataRow methods fill a clsDtPayments
' and return its first row or Nothing, while GetDataTable methods return the whole filled table,
' optionally filtered and sorted. Every method wraps failures in an ApplicationException that
' keeps the original as InnerException, except ThreadAbortException, which passes through
' unwrapped.
Option Strict On
Option Explicit On

Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPayments

#Region "Constants"

#End Region

#Region "Update Data Row Methods"

	Friend Overloads Shared Sub Update(ByVal lngfldPaymentID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim lstParams As New List(Of String)
		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The '@' check runs before any SQL is built or any connection is opened, so a
				' misnamed parameter fails without touching the database.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Example: a parameter named "@fldPaymentActive" becomes the fragment
					' "[fldPaymentActive] = @fldPaymentActive".
					lstParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' With parameters @fldPaymentDescription and @fldPaymentActive, this yields "UPDATE
			' [Payments] SET [fldPaymentDescription] = @fldPaymentDescription, [fldPaymentActive]
			' = @fldPaymentActive WHERE [fldPaymentID] = @fldPaymentID".
			Dim strSql As String = "UPDATE [Payments] SET " & String.Join(", ", lstParams.ToArray) & " WHERE [fldPaymentID] = @fldPaymentID"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' The key is typed explicitly as BigInt to match the Long argument. The
					' caller's parameters are then appended unchanged, with whatever types and
					' values they already carry.
					scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Rethrown as is so that a thread abort is not disguised as an ordinary data error by
			' the wrapper below.
			Throw
		Catch ex As Exception
			' The SQL Server message is copied into the new message, and the original exception is
			' kept as InnerException.
			Throw New ApplicationException("clsDbPayments.Update: Error updating record in table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Sets all three data columns of one row through a connection the caller owns and must already
	''' have opened. This method never opens or closes that connection.
	''' </summary>
	Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPaymentID As Long, ByVal strfldPaymentDescription As String, ByVal blnfldPaymentActive As Boolean, ByVal strfldPaymentProcess As String)
		Try
			Dim strSql As String = "UPDATE [Payments] SET [fldPaymentDescription] = @fldPaymentDescription, [fldPaymentActive] = @fldPaymentActive, [fldPaymentProcess] = @fldPaymentProcess WHERE [fldPaymentID] = @fldPaymentID"
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
				scCommand.Parameters.Add("@fldPaymentDescription", SqlDbType.VarChar).Value = strfldPaymentDescription
				scCommand.Parameters.Add("@fldPaymentActive", SqlDbType.Bit).Value = blnfldPaymentActive
				' Only the process column maps Nothing to DBNull.Value, so a missing process is
				' stored as SQL NULL. The description and active flag are passed through as given.
				If strfldPaymentProcess Is Nothing Then
					scCommand.Parameters.Add("@fldPaymentProcess", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldPaymentProcess", SqlDbType.VarChar).Value = strfldPaymentProcess
				End If
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.Update: Error updating record in table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Copies the description, active and process values from a typed row into the record whose key
	''' is in that row's fldPaymentID column. The caller's connection must already be open.
	''' </summary>
	Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrPayments)
		Try
			Dim strSql As String = "UPDATE [Payments] SET [fldPaymentDescription] = @fldPaymentDescription, [fldPaymentActive] = @fldPaymentActive, [fldPaymentProcess] = @fldPaymentProcess WHERE [fldPaymentID] = @fldPaymentID"
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				' Values are read by the column-name constants and passed straight on, so a DBNull
				' held in the row is written as SQL NULL without any conversion here.
				scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
				scCommand.Parameters.Add("@fldPaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPaymentDescription)
				scCommand.Parameters.Add("@fldPaymentActive", SqlDbType.Bit).Value = drRow(FieldNamefldPaymentActive)
				scCommand.Parameters.Add("@fldPaymentProcess", SqlDbType.VarChar).Value = drRow(FieldNamefldPaymentProcess)
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.Update: Error updating record in table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same dynamic SET building as the self-connecting overload, but the command runs on the
	''' caller's open connection, which is left open afterwards.
	''' </summary>
	Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPaymentID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim lstParams As New List(Of String)
		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			Dim strSql As String = "UPDATE [Payments] SET " & String.Join(", ", lstParams.ToArray) & " WHERE [fldPaymentID] = @fldPaymentID"

			' No Open or Close is issued here. The connection's state before and after the call
			' stays under the caller's control.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.Update: Error updating record in table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Fixed-column update that runs inside the caller's transaction, so the change commits or
	''' rolls back with the rest of that transaction.
	''' </summary>
	Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldPaymentID As Long, ByVal strfldPaymentDescription As String, ByVal blnfldPaymentActive As Boolean, ByVal strfldPaymentProcess As String)
		Try
			Dim strSql As String = "UPDATE [Payments] SET [fldPaymentDescription] = @fldPaymentDescription, [fldPaymentActive] = @fldPaymentActive, [fldPaymentProcess] = @fldPaymentProcess WHERE [fldPaymentID] = @fldPaymentID"
			' Passing stTransaction enlists the command in it. SqlClient refuses to run a command
			' on a connection with a pending local transaction unless the command carries that
			' transaction.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
				scCommand.Parameters.Add("@fldPaymentDescription", SqlDbType.VarChar).Value = strfldPaymentDescription
				scCommand.Parameters.Add("@fldPaymentActive", SqlDbType.Bit).Value = blnfldPaymentActive
				If strfldPaymentProcess Is Nothing Then
					scCommand.Parameters.Add("@fldPaymentProcess", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldPaymentProcess", SqlDbType.VarChar).Value = strfldPaymentProcess
				End If
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.Update: Error updating record in table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Typed-row update inside the caller's transaction, with the same column mapping as the
	''' connection-only typed-row overload.
	''' </summary>
	Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrPayments)
		Try
			Dim strSql As String = "UPDATE [Payments] SET [fldPaymentDescription] = @fldPaymentDescription, [fldPaymentActive] = @fldPaymentActive, [fldPaymentProcess] = @fldPaymentProcess WHERE [fldPaymentID] = @fldPaymentID"
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
				scCommand.Parameters.Add("@fldPaymentDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPaymentDescription)
				scCommand.Parameters.Add("@fldPaymentActive", SqlDbType.Bit).Value = drRow(FieldNamefldPaymentActive)
				scCommand.Parameters.Add("@fldPaymentProcess", SqlDbType.VarChar).Value = drRow(FieldNamefldPaymentProcess)
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.Update: Error updating record in table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Dynamic SET update that runs inside the caller's transaction. Parameter names are checked
	''' and turned into column assignments exactly as in the other parameter-array overloads.
	''' </summary>
	Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldPaymentID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim lstParams As New List(Of String)
		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			Dim strSql As String = "UPDATE [Payments] SET " & String.Join(", ", lstParams.ToArray) & " WHERE [fldPaymentID] = @fldPaymentID"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.Update: Error updating record in table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "Get Data Row Methods"

	''' <summary>
	''' Selects every row with no WHERE or ORDER BY and returns only the first, so which row comes
	''' back depends on the server's scan order. Returns Nothing when the table is empty.
	''' </summary>
	Friend Shared Overloads Function GetDataRow() As clsDrPayments
		Dim drRow As clsDrPayments = Nothing
		Try
			Dim strSql As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsDtPayments
							' The adapter opens nothing here because the connection is already
							' open. The typed table supplies the clsDrPayments rows that the
							' DirectCast below relies on.
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrPayments)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.GetDataRow: Error retrieving data from table ""Payments"": " & ex.Message, ex)
		End Try
		' Stays Nothing unless at least one row was read.
		Return drRow
	End Function

	''' <summary>
	''' Returns the first row matching all of the parameters as equality conditions. With no
	''' parameters the query has no WHERE clause, and the method behaves like the parameterless
	''' overload.
	''' </summary>
	Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPayments
		Dim drRow As clsDrPayments = Nothing
		Try
			Dim lstParams As New List(Of String)
			Dim strSql As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Trim strips '@' from both ends of the name, unlike TrimStart in the Update
					' methods. The leading '@' is guaranteed by the check above.
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' Conditions are joined with the Visual Basic Join function. Example:
			' "@fldPaymentActive" and "@fldPaymentProcess" give "WHERE [fldPaymentActive] =
			' @fldPaymentActive AND [fldPaymentProcess] = @fldPaymentProcess".
			If lstParams.Count > 0 Then
				strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsDtPayments
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrPayments)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.GetDataRow: Error retrieving data from table ""Payments"": " & ex.Message, ex)
		End Try
		Return drRow
	End Function

	''' <summary>
	''' Like GetDataRow with parameters, but string-valued parameters are compared with LIKE, so
	''' callers put the SQL wildcards into the value itself.
	''' </summary>
	Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPayments
		Dim drRow As clsDrPayments = Nothing
		Try
			Dim lstParams As New List(Of String)
			Dim strSql As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' The choice depends on the value's runtime type when the SQL is built.
					' Example: "@fldPaymentDescription" with value "Card%" gives
					' "[fldPaymentDescription] LIKE @fldPaymentDescription" and matches
					' descriptions beginning with "Card", while a Boolean for "@fldPaymentActive"
					' still uses "=".
					If TypeOf spParam.Value Is String Then
						lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
					Else
						lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
					End If
				End If
			Next
			If lstParams.Count > 0 Then
				strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsDtPayments
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrPayments)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.GetDataRow: Error retrieving data from table ""Payments"": " & ex.Message, ex)
		End Try
		Return drRow
	End Function

	''' <summary>
	''' Looks up one payment by its key and returns that row, or Nothing when no row has that ID.
	''' </summary>
	Friend Shared Overloads Function GetDataRow(ByVal lngfldPaymentID As Long) As clsDrPayments
		Dim drRow As clsDrPayments = Nothing
		Try
			Dim strSql As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, which maps to
					' BigInt, the same type the Update methods set explicitly.
					scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsDtPayments
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrPayments)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.GetDataRow: Error retrieving data from table ""Payments"": " & ex.Message, ex)
		End Try
		Return drRow
	End Function

#End Region

#Region "Get Data Table Methods"

	''' <summary>
	''' Returns every row of [Payments] in a new typed table. The function name acts as the return
	''' variable, and the table is created only after the connection is open.
	''' </summary>
	Friend Shared Overloads Function GetDataTable() As clsDtPayments
		Try
			Dim strSql As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' The table is assigned before Fill, so the result already exists even
						' when no rows are read. A failure inside Fill is thrown as an
						' ApplicationException instead of being returned.
						GetDataTable = New clsDtPayments
						sdaAdapter.Fill(GetDataTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns all rows sorted by a caller-supplied ORDER BY list. The list is inserted into the
	''' SQL text as is, so SortListPattern is the only check it receives.
	''' </summary>
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPayments
		Try
			' The pattern allows only column names, each with an optional ASC or DESC, as in
			' "[fldPaymentDescription] DESC, fldPaymentID". Quotes, semicolons, dashes and
			' parentheses are rejected. An empty string fails the match, and Nothing makes IsMatch
			' throw; both end up wrapped in an ApplicationException.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			' The validation above runs before this concatenation and before any connection is
			' opened, so a rejected clause never reaches the server.
			Dim strSql As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] ORDER BY " & strOrderBy

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetDataTableSort = New clsDtPayments
						sdaAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns every row matching all of the parameters as equality conditions, or the whole table
	''' when no parameters are given. The WHERE text is built the same way as in GetDataRow with
	''' parameters.
	''' </summary>
	Friend Shared Overloads Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPayments
		Try
			Dim lstParams As New List(Of String)
			Dim strSql As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstParams.Count > 0 Then
				strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetDataTable = New clsDtPayments
						sdaAdapter.Fill(GetDataTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the equality filter with a validated sort list. The parameter names are checked
	''' first and the ORDER BY text second, so either kind of error stops the call before any
	''' connection is opened.
	''' </summary>
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPayments
		Try
			Dim lstParams As New List(Of String)
			Dim strSql As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstParams.Count > 0 Then
				strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If
			' The ORDER BY text is validated only after the WHERE clause has been built, but still
			' before any connection is opened.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			' ORDER BY has to come after WHERE in the SQL. With "@fldPaymentActive" and
			' "fldPaymentDescription DESC", the statement ends "WHERE [fldPaymentActive] =
			' @fldPaymentActive ORDER BY fldPaymentDescription DESC".
			strSql &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetDataTableSort = New clsDtPayments
						sdaAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & ex.Message, ex)
		End Try
	End Function

#End Region

End Class
