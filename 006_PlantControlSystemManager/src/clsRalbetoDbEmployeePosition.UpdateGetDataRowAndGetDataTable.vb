' Reads and writes rows of the EmployeePosition table with parameterized SqlClient commands. The
' Update overloads run on a connection that the caller supplies and must already have opened,
' optionally inside a transaction. Each read overload opens and closes its own connection from
' modGlobals.Connection.RalbetoConnectionString and fills a clsRalbetoDtEmployeePosition. Filter
' overloads turn each SqlParameter name, minus its @, into a column name and AND the conditions
' together. Sort overloads pass the ORDER BY text through ValidateOrderBy before concatenating it.
' Each Update and Get method rethrows ThreadAbortException unchanged and wraps any other failure
' in an ApplicationException that names the method and keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbEmployeePosition

	' Column names

	''' <summary>
	''' Updates a record in the EmployeePosition table.
	''' </summary>
	''' <param name="intEmployeePositionID">Value of EmployeePositionID in the row to update</param>
	''' <param name="strEmployeePosition">New value</param>
	''' <param name="blnEmployeePositionIsAllowPriceChange">New value</param>
	''' <remarks></remarks>
	Friend Shared Sub Update(scConnection As SqlConnection, _
                             ByVal intEmployeePositionID As Integer, _
                             ByVal strEmployeePosition As String, _
                             ByVal blnEmployeePositionIsAllowPriceChange As Boolean?)
		' The caller's connection is used as it is, so it must already be open; a closed
		' connection or any SQL error reaches the caller as an ApplicationException.
		Try
			' The statement always writes both non-key columns, so this overload cannot leave one
			' of them unchanged; the SqlParameter overload below can.
			Dim strSql As String = "UPDATE [EmployeePosition] SET [EmployeePosition] = @EmployeePosition, [EmployeePositionIsAllowPriceChange] = @EmployeePositionIsAllowPriceChange WHERE [EmployeePositionID] = @EmployeePositionID"

			Using cmd As New SqlCommand(strSql, scConnection)
				' CommandTimeout is in seconds, so a statement running longer than 15 seconds
				' fails and is wrapped by the catch below.
				cmd.CommandTimeout = 15
				cmd.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
				cmd.Parameters.Add("@EmployeePosition", SqlDbType.VarChar).Value = strEmployeePosition
				' A Nothing Boolean? is sent as DBNull so the column is set to NULL; otherwise the
				' unwrapped True or False goes out as a bit, 1 or 0.
				If blnEmployeePositionIsAllowPriceChange Is Nothing Then
					cmd.Parameters.Add("@EmployeePositionIsAllowPriceChange", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@EmployeePositionIsAllowPriceChange", SqlDbType.Bit).Value = CType(blnEmployeePositionIsAllowPriceChange, Boolean)
				End If
				' The affected-row count is not checked, so an ID that matches no row completes
				' without error and changes nothing.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This catch comes before the general one, so an aborting thread's exception
			' propagates as itself rather than as an ApplicationException.
			Throw
		Catch ex As Exception
			' The message is prefixed with the method and table name, and ex is kept as
			' InnerException so the SqlException details stay reachable.
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Update: Error updating record in table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Updates a record in the EmployeePosition table.
	''' </summary>
	''' <param name="drRow">DataRow with values to save</param>
	''' <remarks></remarks>
	Friend Shared Sub Update(scConnection As SqlConnection, ByVal drRow As clsRalbetoDrEmployeePosition)
		Try
			Dim strSql As String = "UPDATE [EmployeePosition] SET [EmployeePosition] = @EmployeePosition, [EmployeePositionIsAllowPriceChange] = @EmployeePositionIsAllowPriceChange WHERE [EmployeePositionID] = @EmployeePositionID"

			Using cmd As New SqlCommand(strSql, scConnection)
				cmd.CommandTimeout = 15
				' Values are read from the row by column name, so the WHERE uses whatever ID the
				' row currently holds.
				cmd.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(FieldNameEmployeePositionID)
				cmd.Parameters.Add("@EmployeePosition", SqlDbType.VarChar).Value = drRow(FieldNameEmployeePosition)
				' The row's value goes out unchanged, so a DBNull stored in the row sets the
				' column to NULL, like the Nothing case of the explicit-value overload.
				cmd.Parameters.Add("@EmployeePositionIsAllowPriceChange", SqlDbType.Bit).Value = drRow(FieldNameEmployeePositionIsAllowPriceChange)
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Update: Error updating record in table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Updates a record in the EmployeePosition table.
	''' </summary>
	''' <param name="intEmployeePositionID">Value of EmployeePositionID in the row to update</param>
	''' <param name="aspParams">Value of the SqlParmaeters to update</param>
	''' <remarks></remarks>
	Friend Shared Sub Update(scConnection As SqlConnection, _
                             ByVal intEmployeePositionID As Integer, _
                             ByVal ParamArray aspParams() As SqlParameter)
		' Only the columns named by the supplied parameters are changed, and all other columns
		' keep their stored values.
		Try
			Dim lstSets As New List(Of String)
			For Each par As SqlParameter In aspParams
				' The check runs before any SQL is built. A name such as 'EmployeePosition'
				' without @ stops the update, and the catch wraps that error again, giving
				' 'clsRalbetoDbEmployeePosition.Update: Error updating record in table
				' "EmployeePosition": Parameter name missing leading '@'. Parameter:
				' EmployeePosition'.
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				End If
				' Each parameter name doubles as the column name, so '@EmployeePosition' becomes
				' '[EmployeePosition] = @EmployeePosition'. Names must therefore match table
				' columns exactly apart from the @.
				lstSets.Add("[" & par.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next
			' Example: parameters @EmployeePosition and @EmployeePositionIsAllowPriceChange give
			' 'UPDATE [EmployeePosition] SET [EmployeePosition] = @EmployeePosition,
			' [EmployeePositionIsAllowPriceChange] = @EmployeePositionIsAllowPriceChange WHERE
			' [EmployeePositionID] = @EmployeePositionID'.
			Dim strSql As String = "UPDATE [EmployeePosition] SET " & String.Join(", ", lstSets.ToArray) & _
								   " WHERE [EmployeePositionID] = @EmployeePositionID"
			Using cmd As New SqlCommand(strSql, scConnection)
				cmd.CommandTimeout = 15
				' The key parameter is added first and the caller's parameters after it. The
				' caller's values, types and sizes are sent exactly as they were built.
				cmd.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
				' AddRange attaches the caller's SqlParameter objects themselves. A SqlParameter
				' can belong to only one collection, so those instances cannot be added to another
				' command while this command holds them.
				cmd.Parameters.AddRange(aspParams)
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Update: Error updating record in table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the EmployeePosition table.
	''' </summary>
	''' <param name="intEmployeePositionID">Value of EmployeePositionID in the row to update</param>
	''' <param name="strEmployeePosition">New value</param>
	''' <param name="blnEmployeePositionIsAllowPriceChange">New value</param>
	''' <remarks></remarks>
	Friend Shared Sub Update(scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                             ByVal intEmployeePositionID As Integer, _
                             ByVal strEmployeePosition As String, _
                             ByVal blnEmployeePositionIsAllowPriceChange As Boolean?)
		Try
			Dim strSql As String = "UPDATE [EmployeePosition] SET [EmployeePosition] = @EmployeePosition, [EmployeePositionIsAllowPriceChange] = @EmployeePositionIsAllowPriceChange WHERE [EmployeePositionID] = @EmployeePositionID"

			' Same statement as the connection-only overload, but the command is enlisted in
			' stTransaction, which must belong to scConnection. The change is kept only if the
			' caller commits that transaction.
			Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
				cmd.CommandTimeout = 15
				cmd.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
				cmd.Parameters.Add("@EmployeePosition", SqlDbType.VarChar).Value = strEmployeePosition
				If blnEmployeePositionIsAllowPriceChange Is Nothing Then
					cmd.Parameters.Add("@EmployeePositionIsAllowPriceChange", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@EmployeePositionIsAllowPriceChange", SqlDbType.Bit).Value = CType(blnEmployeePositionIsAllowPriceChange, Boolean)
				End If
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Update: Error updating record in table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Updates a record in the EmployeePosition table.
	''' </summary>
	''' <param name="drRow">DataRow with values to save</param>
	''' <remarks></remarks>
	Friend Shared Sub Update(scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrEmployeePosition)
		Try
			Dim strSql As String = "UPDATE [EmployeePosition] SET [EmployeePosition] = @EmployeePosition, [EmployeePositionIsAllowPriceChange] = @EmployeePositionIsAllowPriceChange WHERE [EmployeePositionID] = @EmployeePositionID"

			' Transaction variant of the row overload: the row's current values are written inside
			' the caller's transaction, with the same DBNull handling.
			Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
				cmd.CommandTimeout = 15
				cmd.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(FieldNameEmployeePositionID)
				cmd.Parameters.Add("@EmployeePosition", SqlDbType.VarChar).Value = drRow(FieldNameEmployeePosition)
				cmd.Parameters.Add("@EmployeePositionIsAllowPriceChange", SqlDbType.Bit).Value = drRow(FieldNameEmployeePositionIsAllowPriceChange)
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Update: Error updating record in table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Updates a record in the EmployeePosition table.
	''' </summary>
	''' <param name="intEmployeePositionID">Value of EmployeePositionID in the row to update</param>
	''' <param name="aspParams">Value of the SqlParmaeters to update</param>
	''' <remarks></remarks>
	Friend Shared Sub Update(scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                             ByVal intEmployeePositionID As Integer, _
                             ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstSets As New List(Of String)
			For Each par As SqlParameter In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				End If
				lstSets.Add("[" & par.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next
			Dim strSql As String = "UPDATE [EmployeePosition] SET " & String.Join(", ", lstSets.ToArray) & _
								   " WHERE [EmployeePositionID] = @EmployeePositionID"
			' Transaction variant of the SET-list overload; the SET clause and the @ check work
			' exactly as in the connection-only version above.
			Using cmd As New SqlCommand(strSql, scConnection, stTransaction)
				cmd.CommandTimeout = 15
				cmd.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
				cmd.Parameters.AddRange(aspParams)
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Update: Error updating record in table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Returns the first record in the EmployeePosition table.
	''' </summary>
	''' <remarks></remarks>
	Friend Shared Function GetDataRow() As clsRalbetoDrEmployeePosition
		' Stays Nothing when the table has no rows, and that Nothing is what the caller receives.
		Dim drResult As clsRalbetoDrEmployeePosition = Nothing
		Try
			' There is no WHERE or ORDER BY, so which row comes first is left to SQL Server and
			' may differ between calls.
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			' Read methods open and close a connection of their own and never use a caller's
			' connection or transaction.
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strSql, scConnection)
					cmd.CommandTimeout = 15
					Using da As New SqlDataAdapter(cmd)
						Using dt As New clsRalbetoDtEmployeePosition
							' Fill finds the connection already open and leaves it open
							' afterwards; the explicit Close below and the Using both release it.
							da.Fill(dt)
							If dt.Rows.Count > 0 Then
								' The cast requires clsRalbetoDtEmployeePosition to create its
								' rows as clsRalbetoDrEmployeePosition. Only the first row is kept
								' even when several are returned.
								drResult = CType(dt.Rows(0), clsRalbetoDrEmployeePosition)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataRow: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return drResult
	End Function
	''' <summary>
	''' Returns the first record in the EmployeePosition table that matches the parameters.
	''' </summary>
	''' <param name="aspParams">Values of the SqlParmaeters to match</param>
	''' <remarks></remarks>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrEmployeePosition
		' With no parameters the WHERE clause is omitted, and this behaves like the parameterless
		' GetDataRow.
		Dim drResult As clsRalbetoDrEmployeePosition = Nothing
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			For Each par As SqlParameter In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				End If
				' Trim removes @ from both ends, so '@EmployeePosition' maps to column
				' [EmployeePosition]. Only the parameter name enters the SQL text, never its
				' value.
				lstWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				' Conditions are ANDed: @EmployeePositionID = 3 and @EmployeePosition = 'Cook'
				' give 'WHERE [EmployeePositionID] = @EmployeePositionID AND [EmployeePosition] =
				' @EmployeePosition'.
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strSql, scConnection)
					cmd.CommandTimeout = 15
					' The parameters are attached after the SQL text is final, so each name used
					' in the WHERE has a matching parameter in the command.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						Using dt As New clsRalbetoDtEmployeePosition
							da.Fill(dt)
							If dt.Rows.Count > 0 Then
								drResult = CType(dt.Rows(0), clsRalbetoDrEmployeePosition)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataRow: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return drResult
	End Function
	''' <summary>
	''' Returns the first record in the EmployeePosition table that matches the parameters, using LIKE for strings.
	''' </summary>
	''' <param name="aspParams">Values of the SqlParmaeters to match</param>
	''' <remarks></remarks>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrEmployeePosition
		' Only string values are compared with LIKE, so wildcards in them take effect; every other
		' value uses equality.
		Dim drResult As clsRalbetoDrEmployeePosition = Nothing
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			For Each par As SqlParameter In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				End If
				' The choice depends on the runtime type of Value. A String '%Man%' gives
				' '[EmployeePosition] LIKE @EmployeePosition' and matches any position containing
				' 'Man', while an Integer or Boolean still gives '='.
				If TypeOf par.Value Is String Then
					lstWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
				Else
					lstWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strSql, scConnection)
					cmd.CommandTimeout = 15
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						Using dt As New clsRalbetoDtEmployeePosition
							da.Fill(dt)
							If dt.Rows.Count > 0 Then
								drResult = CType(dt.Rows(0), clsRalbetoDrEmployeePosition)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataRow: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return drResult
	End Function
	''' <summary>
	''' Returns the record in the EmployeePosition table with the given ID.
	''' </summary>
	''' <param name="intEmployeePositionID">Value of EmployeePositionID in the row to return</param>
	''' <remarks></remarks>
	Friend Shared Function GetDataRow(ByVal intEmployeePositionID As Integer) As clsRalbetoDrEmployeePosition
		' Looks up one row by key and returns Nothing when no row has that ID.
		Dim drResult As clsRalbetoDrEmployeePosition = Nothing
		Try
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strSql, scConnection)
					cmd.CommandTimeout = 15
					' AddWithValue infers the SQL type from the Integer argument, so the parameter
					' is sent as int, the same type the Update overloads set explicitly.
					cmd.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
					Using da As New SqlDataAdapter(cmd)
						Using dt As New clsRalbetoDtEmployeePosition
							da.Fill(dt)
							If dt.Rows.Count > 0 Then
								drResult = CType(dt.Rows(0), clsRalbetoDrEmployeePosition)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataRow: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return drResult
	End Function

	''' <summary>
	''' Returns all records in the EmployeePosition table.
	''' </summary>
	''' <remarks></remarks>
	Friend Shared Function GetDataTable() As clsRalbetoDtEmployeePosition
		' Assigned inside the Try. Any exception leaves through the catch blocks, so the Return is
		' reached only after the table has been filled.
		Dim dtResult As clsRalbetoDtEmployeePosition
		Try
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strSql, scConnection)
					cmd.CommandTimeout = 15
					Using da As New SqlDataAdapter(cmd)
						' Fill adds one row per record, so an empty table comes back as an empty
						' clsRalbetoDtEmployeePosition, never Nothing.
						dtResult = New clsRalbetoDtEmployeePosition
						da.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return dtResult
	End Function
	''' <summary>
	''' Returns all records in the EmployeePosition table, sorted.
	''' </summary>
	''' <param name="strOrderBy">Sort expression</param>
	''' <remarks></remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtEmployeePosition
		Dim dtResult As clsRalbetoDtEmployeePosition
		Try
			' ORDER BY cannot be sent as a SQL parameter, so the text is checked against the
			' column whitelist before it is concatenated. A rejected expression throws before the
			' connection is opened.
			ValidateOrderBy(strOrderBy)
			' Example: 'EmployeePosition DESC, EmployeePositionID' yields '... FROM
			' [EmployeePosition] ORDER BY EmployeePosition DESC, EmployeePositionID'.
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] ORDER BY " & strOrderBy
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strSql, scConnection)
					cmd.CommandTimeout = 15
					Using da As New SqlDataAdapter(cmd)
						dtResult = New clsRalbetoDtEmployeePosition
						da.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return dtResult
	End Function
	''' <summary>
	''' Returns the records in the EmployeePosition table that match the parameters.
	''' </summary>
	''' <param name="aspParams">Values of the SqlParmaeters to match</param>
	''' <remarks></remarks>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtEmployeePosition
		' Returns an empty table rather than Nothing when no record matches; with no parameters
		' every record is returned.
		Dim dtResult As clsRalbetoDtEmployeePosition
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			For Each par As SqlParameter In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				End If
				lstWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strSql, scConnection)
					cmd.CommandTimeout = 15
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dtResult = New clsRalbetoDtEmployeePosition
						da.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return dtResult
	End Function
	''' <summary>
	''' Returns the records in the EmployeePosition table that match the parameters, sorted.
	''' </summary>
	''' <param name="strOrderBy">Sort expression</param>
	''' <param name="aspParams">Values of the SqlParmaeters to match</param>
	''' <remarks></remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtEmployeePosition
		Dim dtResult As clsRalbetoDtEmployeePosition
		Try
			' Combines the equality filter of GetDataTable with the checked sort of
			' GetDataTableSort.
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			For Each par As SqlParameter In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				End If
				lstWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' Checked after the WHERE is built but before any connection is opened, so an invalid
			' sort costs no round trip. Its ApplicationException is wrapped again, giving
			' 'clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table
			' "EmployeePosition": Invalid sort expression: ...'.
			ValidateOrderBy(strOrderBy)
			' The ORDER BY follows the WHERE clause, as SQL requires, and the checked text is
			' inserted verbatim.
			strSql = strSql & " ORDER BY " & strOrderBy
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strSql, scConnection)
					cmd.CommandTimeout = 15
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dtResult = New clsRalbetoDtEmployeePosition
						da.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return dtResult
	End Function
	''' <summary>
	''' Returns the records in the EmployeePosition table that match the parameters, using LIKE for strings.
	''' </summary>
	''' <param name="aspParams">Values of the SqlParmaeters to match</param>
	''' <remarks></remarks>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtEmployeePosition
		' Same LIKE rule as GetDataRowLike, but every matching row is returned, and an empty table
		' when none match.
		Dim dtResult As clsRalbetoDtEmployeePosition
		Try
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			For Each par As SqlParameter In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				End If
				' A DBNull or Nothing value is not a String, so it takes the '=' branch.
				If TypeOf par.Value Is String Then
					lstWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
				Else
					lstWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strSql, scConnection)
					cmd.CommandTimeout = 15
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						dtResult = New clsRalbetoDtEmployeePosition
						da.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return dtResult
	End Function

	''' <summary>
	''' Accepts only sort expressions made of this table's columns with an optional ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">Sort expression</param>
	''' <remarks></remarks>
	Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
		' A Nothing expression is treated as empty. Splitting '' yields one empty term that fails
		' the pattern, so a missing or empty sort is rejected, as is a trailing comma such as
		' 'EmployeePosition,'.
		For Each strTerm As String In If(strOrderBy, "").Split(","c)
			' Each trimmed term must be one of the three column names, optionally bracketed and
			' optionally prefixed by the table name, followed at most by ASC or DESC, in any
			' letter case. '[EmployeePosition].[EmployeePositionID] desc' passes, while 'NEWID()'
			' or 'EmployeePosition + 1' fail.
			If Not Regex.IsMatch(strTerm.Trim(), "^(\[?EmployeePosition\]?\.)?\[?(EmployeePositionID|EmployeePosition|EmployeePositionIsAllowPriceChange)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
				' The message quotes the whole original expression, not just the term that failed.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
		Next
	End Sub

End Class
