' Reads and writes rows of the Suburb table through ADO.NET, using the typed table
' clsRalbetoDtSuburb and its row type clsRalbetoDrSuburb. The Update overloads run on a connection
' the caller supplies, optionally with the caller's transaction, and change the non-key columns of
' one SuburbID, taking values from arguments, a typed row or a caller-built list of parameters.
' The select methods open their own connection from modGlobals.Connection.RalbetoConnectionString,
' fill a new typed table, and return either that table or its first row. The parameter-driven
' overloads turn each parameter's name, minus '@', into a column name, and a sort string must pass
' IsValidOrderBy before it is spliced into ORDER BY. Failures other than ThreadAbortException
' reach the caller as an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsRalbetoDbSuburb

#Region " Field Name Constants "

#End Region
	
#Region " Update Methods "

	''' <summary>
	''' Updates (non-transacted) allowing DBNull on nullable fields.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal scConnection As SqlConnection, _
				ByVal intSuburbID As Integer, _
				ByVal strSuburbName As String, _
				ByVal strSuburbPostcode As String, _
				ByVal strSuburbState As String _
				)

		' The caller owns scConnection: it must already be open, and it is neither opened nor
		' closed here. No transaction is attached, so SqlClient rejects the command if the
		' connection has a pending local transaction; use the transacted overload in that case.
		Try

			' The column list is fixed, so every call overwrites all three non-key columns; a
			' value the caller wants to keep must be passed back unchanged.
			Dim strSql As String = _
				"UPDATE [Suburb] SET" & _
					" [SuburbName] = @SuburbName," & _
					" [SuburbPostcode] = @SuburbPostcode," & _
					" [SuburbState] = @SuburbState" & _
				" WHERE [SuburbID] = @SuburbID"
			Using cmCommand As New SqlCommand( _
						strSql, _
						scConnection _
						)
				' CommandTimeout is in seconds; when it expires SqlClient throws, and the Catch
				' below wraps that exception like any other.
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
				cmCommand.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName
				cmCommand.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = strSuburbPostcode
				' Only SuburbState is mapped from Nothing to DBNull.Value; SuburbName and
				' SuburbPostcode are bound exactly as given.
				If strSuburbState Is Nothing Then
					cmCommand.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = strSuburbState
				End If

				' The affected-row count is discarded, so an ID that matches no row completes
				' without error and changes nothing.
				cmCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			' The method name goes in the message and the cause is kept as InnerException;
			' ThreadAbortException is caught first so thread aborts propagate unwrapped.
			Throw New ApplicationException("clsRalbetoDbSuburb.Update: Error updating record in table ""Suburb"": " & exp.Message, exp)

		End Try

	End Sub

	''' <summary>
	''' Updates (non-transacted) allowing DBNull on nullable fields.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal scConnection As SqlConnection, _
				ByVal drRow As clsRalbetoDrSuburb _
				)

		Try

			Dim strSql As String = _
				"UPDATE [Suburb] SET" & _
					" [SuburbName] = @SuburbName," & _
					" [SuburbPostcode] = @SuburbPostcode," & _
					" [SuburbState] = @SuburbState" & _
				" WHERE [SuburbID] = @SuburbID"
			Using cmCommand As New SqlCommand( _
						strSql, _
						scConnection _
						)
				cmCommand.CommandTimeout = 15

				' Values come straight from the typed row through the field-name constants. A null
				' column already holds DBNull.Value, so this overload needs no Nothing check. The
				' key is the row's current SuburbID, so editing that field in the row retargets
				' the update.
				cmCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow.Item(FieldNameSuburbID)
				cmCommand.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow.Item(FieldNameSuburbName)
				cmCommand.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = drRow.Item(FieldNameSuburbPostcode)
				cmCommand.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = drRow.Item(FieldNameSuburbState)

				cmCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.Update: Error updating record in table ""Suburb"": " & exp.Message, exp)

		End Try

	End Sub

	''' <summary>
	''' Updates (non-transacted) allowing DBNull on nullable fields.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal scConnection As SqlConnection, _
				ByVal intSuburbID As Integer, _
				ByVal ParamArray aspParams() As SqlParameter _
				)

		Dim strSql As String
		' Each entry becomes one "column = @param" clause of the SET list.
		Dim asColumns As New List(Of String)

		Try

			' Example: parameters @SuburbName and @SuburbState produce SET [SuburbName] =
			' @SuburbName, [SuburbState] = @SuburbState, and unnamed columns keep their stored
			' values. With no parameters the SET list is empty, the server rejects the statement,
			' and the error surfaces as the wrapped ApplicationException below.
			For Each asp As SqlParameter In aspParams
				' This check runs inside the Try, so its message reaches the caller as the inner
				' exception of the generic update error.
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				' TrimStart strips only leading '@' characters, and the rest of the name is used
				' verbatim as the column name, so it must match a Suburb column exactly.
				asColumns.Add("[" & asp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & asp.ParameterName)
			Next

			strSql = "UPDATE [Suburb] SET " & String.Join(", ", asColumns.ToArray()) & " WHERE [SuburbID] = @SuburbID"
			Using cmCommand As New SqlCommand( _
						strSql, _
						scConnection _
						)
				cmCommand.CommandTimeout = 15

				' This method adds the key parameter itself, so aspParams must not also carry one
				' named @SuburbID.
				cmCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID

				' AddRange places the caller's SqlParameter objects in this command's collection.
				' SqlClient refuses a parameter that another collection already holds, so the same
				' instances cannot be passed to a later call.
				cmCommand.Parameters.AddRange(aspParams)

				cmCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.Update: Error updating record in table ""Suburb"": " & exp.Message, exp)

		End Try

	End Sub

	''' <summary>
	''' Updates (transacted) allowing DBNull on nullable fields.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal intSuburbID As Integer, _
				ByVal strSuburbName As String, _
				ByVal strSuburbPostcode As String, _
				ByVal strSuburbState As String _
				)

		Try

			Dim strSql As String = _
				"UPDATE [Suburb] SET" & _
					" [SuburbName] = @SuburbName," & _
					" [SuburbPostcode] = @SuburbPostcode," & _
					" [SuburbState] = @SuburbState" & _
				" WHERE [SuburbID] = @SuburbID"
			' stTransaction must have been begun on scConnection, or SqlClient throws. Commit and
			' rollback stay with the caller, so the change becomes durable only when the caller
			' commits.
			Using cmCommand As New SqlCommand( _
						strSql, _
						scConnection, _
						stTransaction _
						)
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
				cmCommand.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName
				cmCommand.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = strSuburbPostcode
				' The null mapping is the same as in the non-transacted overload, and only
				' SuburbState becomes DBNull.
				If strSuburbState Is Nothing Then
					cmCommand.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = strSuburbState
				End If

				cmCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.Update: Error updating record in table ""Suburb"": " & exp.Message, exp)

		End Try

	End Sub

	''' <summary>
	''' Updates (transacted) allowing DBNull on nullable fields.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal drRow As clsRalbetoDrSuburb _
				)

		Try

			Dim strSql As String = _
				"UPDATE [Suburb] SET" & _
					" [SuburbName] = @SuburbName," & _
					" [SuburbPostcode] = @SuburbPostcode," & _
					" [SuburbState] = @SuburbState" & _
				" WHERE [SuburbID] = @SuburbID"
			Using cmCommand As New SqlCommand( _
						strSql, _
						scConnection, _
						stTransaction _
						)
				cmCommand.CommandTimeout = 15

				' The row-to-parameter mapping matches the non-transacted row overload; here the
				' command is enlisted in the caller's transaction.
				cmCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow.Item(FieldNameSuburbID)
				cmCommand.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow.Item(FieldNameSuburbName)
				cmCommand.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = drRow.Item(FieldNameSuburbPostcode)
				cmCommand.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = drRow.Item(FieldNameSuburbState)

				cmCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.Update: Error updating record in table ""Suburb"": " & exp.Message, exp)

		End Try

	End Sub

	''' <summary>
	''' Updates (transacted) allowing DBNull on nullable fields.
	''' </summary>
	Friend Shared Sub Update( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal intSuburbID As Integer, _
				ByVal ParamArray aspParams() As SqlParameter _
				)

		Dim strSql As String
		Dim asColumns As New List(Of String)

		Try

			' The SET clauses are built as in the non-transacted parameter overload, and the same
			' leading-'@' rule and empty-list behaviour apply.
			For Each asp As SqlParameter In aspParams
				If Not asp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
				End If
				asColumns.Add("[" & asp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & asp.ParameterName)
			Next

			strSql = "UPDATE [Suburb] SET " & String.Join(", ", asColumns.ToArray()) & " WHERE [SuburbID] = @SuburbID"
			Using cmCommand As New SqlCommand( _
						strSql, _
						scConnection, _
						stTransaction _
						)
				cmCommand.CommandTimeout = 15

				' As in the non-transacted version, a @SuburbID entry inside aspParams would
				' duplicate this key parameter.
				cmCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID

				cmCommand.Parameters.AddRange(aspParams)

				cmCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.Update: Error updating record in table ""Suburb"": " & exp.Message, exp)

		End Try

	End Sub

#End Region

#Region " Select Methods "

	''' <summary>
	''' Returns the first row of the table.
	''' </summary>
	Friend Shared Function GetDataRow() As clsRalbetoDrSuburb

		' This stays Nothing when the query returns no rows, so callers must test for Nothing
		' before use.
		Dim drResult As clsRalbetoDrSuburb = Nothing

		Try

			' With no WHERE or ORDER BY, the whole table is read into memory and row 0 is
			' whichever row the server returned first, which SQL does not keep stable between
			' calls.
			Dim strSql As String = _
				"SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			' Each select opens and disposes its own connection built from the shared connection
			' string, so it runs outside any transaction a caller holds on another connection.
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmCommand As New SqlCommand( _
							strSql, _
							scConnection _
							)
					cmCommand.CommandTimeout = 15
					Using daAdapter As New SqlDataAdapter(cmCommand)
						Using dtTable As New clsRalbetoDtSuburb()
							' The connection is already open, so Fill leaves it open for the
							' explicit Close below.
							daAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								' The cast throws InvalidCastException unless the typed table
								' builds its rows as clsRalbetoDrSuburb.
								drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrSuburb)
							End If
						End Using
					End Using
				End Using
				' The Using block also closes the connection, including when an exception skips
				' this line.
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & exp.Message, exp)

		End Try

		Return drResult

	End Function

	''' <summary>
	''' Returns the first row matching all parameters exactly.
	''' </summary>
	Friend Shared Function GetDataRow( _
				ByVal ParamArray aspParams() As SqlParameter _
				) As clsRalbetoDrSuburb

		Dim drResult As clsRalbetoDrSuburb = Nothing

		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim asWhere As New List(Of String)

			strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			' Example: @SuburbName = 'Alpha' and @SuburbState = 'X' yield WHERE [SuburbName] =
			' @SuburbName AND [SuburbState] = @SuburbState. An empty ParamArray adds no WHERE and
			' returns the same row as the parameterless overload.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes '@' from both ends, unlike the TrimStart in the update overloads,
				' and the remainder is taken as the column name. A parameter whose Value is DBNull
				' yields column = NULL, which matches no row under SqlClient's default ANSI_NULLS
				' ON.
				asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				' Join here is Visual Basic's Strings.Join, which concatenates the clauses with "
				' AND " between them.
				strSql = strSql & " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmCommand As New SqlCommand( _
							strSql, _
							scConnection _
							)
					cmCommand.CommandTimeout = 15
					cmCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmCommand)
						Using dtTable As New clsRalbetoDtSuburb()
							daAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrSuburb)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & exp.Message, exp)

		End Try

		Return drResult

	End Function

	''' <summary>
	''' Returns the first row matching all parameters, using LIKE for string values.
	''' </summary>
	Friend Shared Function GetDataRowLike( _
				ByVal ParamArray aspParams() As SqlParameter _
				) As clsRalbetoDrSuburb

		Dim drResult As clsRalbetoDrSuburb = Nothing

		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim asWhere As New List(Of String)

			strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only a String Value selects LIKE, and the caller supplies any wildcards. For
				' example, Value 'North%' matches names beginning with North, while a string
				' without % or _ matches much as equality would. Integer, DBNull and other values
				' fall back to "=".
				If TypeOf spParam.Value Is String Then
					asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmCommand As New SqlCommand( _
							strSql, _
							scConnection _
							)
					cmCommand.CommandTimeout = 15
					cmCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmCommand)
						Using dtTable As New clsRalbetoDtSuburb()
							daAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrSuburb)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & exp.Message, exp)

		End Try

		Return drResult

	End Function

	''' <summary>
	''' Returns the row with the given key.
	''' </summary>
	Friend Shared Function GetDataRow( _
				ByVal intSuburbID As Integer _
				) As clsRalbetoDrSuburb

		Dim drResult As clsRalbetoDrSuburb = Nothing

		Try

			' This returns the first row with the given ID, or Nothing when no row has it.
			Dim strSql As String = _
				"SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]" & _
				" WHERE [SuburbID] = @SuburbID"
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmCommand As New SqlCommand( _
							strSql, _
							scConnection _
							)
					cmCommand.CommandTimeout = 15
					' AddWithValue infers SqlDbType.Int from the Integer argument, matching the
					' explicit Int binding the update overloads use.
					cmCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)
					Using daAdapter As New SqlDataAdapter(cmCommand)
						Using dtTable As New clsRalbetoDtSuburb()
							daAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrSuburb)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & exp.Message, exp)

		End Try

		Return drResult

	End Function

	''' <summary>
	''' Returns all rows of the table.
	''' </summary>
	Friend Shared Function GetDataTable() As clsRalbetoDtSuburb

		' This is assigned only inside the Using. Any earlier failure throws, so Return is reached
		' only with a filled table, which is empty rather than Nothing when there are no rows.
		Dim dtResult As clsRalbetoDtSuburb

		Try

			Dim strSql As String = _
				"SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmCommand As New SqlCommand( _
							strSql, _
							scConnection _
							)
					cmCommand.CommandTimeout = 15
					Using daAdapter As New SqlDataAdapter(cmCommand)
						' A new table is created for each call and handed to the caller. It is not
						' disposed here, unlike the working tables in the row methods.
						dtResult = New clsRalbetoDtSuburb()
						daAdapter.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & exp.Message, exp)

		End Try

		Return dtResult

	End Function

	''' <summary>
	''' Returns all rows of the table in the given order.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
				ByVal strOrderBy As String _
				) As clsRalbetoDtSuburb

		Dim dtResult As clsRalbetoDtSuburb

		Try

			' This check runs first because strOrderBy is spliced into the SQL text: ORDER BY
			' cannot take a column name as a parameter. A failure here is also wrapped by the
			' Catch below.
			If Not IsValidOrderBy(strOrderBy) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			Dim strSql As String = _
				"SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]" & _
				" ORDER BY " & strOrderBy
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmCommand As New SqlCommand( _
							strSql, _
							scConnection _
							)
					cmCommand.CommandTimeout = 15
					Using daAdapter As New SqlDataAdapter(cmCommand)
						dtResult = New clsRalbetoDtSuburb()
						daAdapter.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & exp.Message, exp)

		End Try

		Return dtResult

	End Function

	''' <summary>
	''' Returns all rows matching all parameters exactly.
	''' </summary>
	Friend Shared Function GetDataTable( _
				ByVal ParamArray aspParams() As SqlParameter _
				) As clsRalbetoDtSuburb

		Dim dtResult As clsRalbetoDtSuburb

		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim asWhere As New List(Of String)

			strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The exact-match WHERE is built the same way as in the row overload, and when
				' nothing matches the returned table is empty, not Nothing.
				asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmCommand As New SqlCommand( _
							strSql, _
							scConnection _
							)
					cmCommand.CommandTimeout = 15
					' Parameters are bound only after the SQL text is complete; the WHERE clause
					' refers to them by the same names.
					cmCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmCommand)
						dtResult = New clsRalbetoDtSuburb()
						daAdapter.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & exp.Message, exp)

		End Try

		Return dtResult

	End Function

	''' <summary>
	''' Returns all rows matching all parameters exactly, in the given order.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
				ByVal strOrderBy As String, _
				ByVal ParamArray aspParams() As SqlParameter _
				) As clsRalbetoDtSuburb

		Dim dtResult As clsRalbetoDtSuburb

		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim asWhere As New List(Of String)

			strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If
			' Here the sort is checked after the WHERE text is built, but still before any
			' connection is opened.
			If Not IsValidOrderBy(strOrderBy) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
			' Example: strOrderBy "SuburbState DESC, [SuburbName]" appends ORDER BY SuburbState
			' DESC, [SuburbName] after any WHERE clause.
			strSql = strSql & " ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmCommand As New SqlCommand( _
							strSql, _
							scConnection _
							)
					cmCommand.CommandTimeout = 15
					cmCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmCommand)
						dtResult = New clsRalbetoDtSuburb()
						daAdapter.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & exp.Message, exp)

		End Try

		Return dtResult

	End Function

	''' <summary>
	''' Returns all rows matching all parameters, using LIKE for string values.
	''' </summary>
	Friend Shared Function GetDataTableLike( _
				ByVal ParamArray aspParams() As SqlParameter _
				) As clsRalbetoDtSuburb

		Dim dtResult As clsRalbetoDtSuburb

		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim asWhere As New List(Of String)

			strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The LIKE-or-equals choice matches GetDataRowLike, but every matching row is
				' returned instead of only the first.
				If TypeOf spParam.Value Is String Then
					asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmCommand As New SqlCommand( _
							strSql, _
							scConnection _
							)
					cmCommand.CommandTimeout = 15
					' The caller's parameters bind to the @names written into the WHERE clause
					' above.
					cmCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmCommand)
						dtResult = New clsRalbetoDtSuburb()
						daAdapter.Fill(dtResult)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			'do not log this error
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & exp.Message, exp)

		End Try

		Return dtResult

	End Function

	''' <summary>
	''' Accepts only a comma separated list of this table's columns, each optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean

		' A missing sort string is rejected rather than producing a bare ORDER BY.
		If strOrderBy Is Nothing Then
			Return False
		End If
		' Each comma-separated item is trimmed and checked on its own. Example: "SuburbName desc,
		' SuburbID" gives two items that both match, since case is ignored, so the result is True.
		' "SuburbName," leaves an empty second item that fails, and an empty string splits into
		' one empty item, so both return False.
		For Each strItem As String In strOrderBy.Split(","c)
			' The pattern is anchored at both ends. It allows only the four column names, optional
			' square brackets, and one optional ASC or DESC after whitespace; expressions, extra
			' keywords or other columns make the whole string invalid.
			If Not Regex.IsMatch(strItem.Trim(), "^\[?(SuburbID|SuburbName|SuburbPostcode|SuburbState)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
				Return False
			End If
		Next
		' This is reached only when every item has matched.
		Return True

	End Function

#End Region

End Class
