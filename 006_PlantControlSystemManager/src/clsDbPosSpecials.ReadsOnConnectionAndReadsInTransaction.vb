' Reads rows of the PosSpecials table into the typed set, table and row classes clsDsPosSpecials,
' clsDtPosSpecials and clsDrPosSpecials. Every method builds one SELECT of the same four columns
' and then filters it in one of three ways: by a Guid, by equality or LIKE tests derived from
' caller-supplied SqlParameters, or not at all. It may then append an ORDER BY after checking the
' caller's text against SortListOrBlankPattern, and a SqlDataAdapter fills a fresh result.
' Overloads taking a SqlTransaction attach it to the command so the read runs inside the caller's
' transaction; the others run on the bare connection. Failures other than thread aborts come back
' wrapped in an ApplicationException that names the method and table and keeps the original as its
' inner exception.
Option Strict Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbPosSpecials

	''' <summary>
	''' Runs the Guid lookup on the bare connection and returns a new set filled under the table
	''' name PosSpecials; an unknown id gives a set with no PosSpecials rows, not Nothing.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidSpecialID As System.Guid) As clsDsPosSpecials

		Try

			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]" & _
			 " WHERE [SpecialID] = @SpecialID"

			Using scCommand As New SqlCommand(strSQL, scConnection)

				' The command gives up after 30 seconds; the resulting SqlException is wrapped by
				' the general catch below like any other failure.
				scCommand.CommandTimeout = 30
				' AddWithValue infers the parameter type from the Guid, so the id travels as a
				' uniqueidentifier value and never as SQL text.
				scCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataSet = New clsDsPosSpecials()
					' Fill opens the connection if it is closed and closes it again afterwards,
					' while an already open connection is left open. Rows land in the set's table
					' named PosSpecials, which is where callers must read them.
					sdaAdapter.Fill(GetDataSet, "PosSpecials")

				End Using

			End Using

		Catch ex As ThreadAbortException

			' Thread aborts pass through unwrapped, so the general handler below does not turn
			' them into data errors.
			Throw

		Catch err As Exception

			' Any other failure, such as a bad connection or a SQL error, is wrapped with the
			' method and table name; the original exception stays reachable as InnerException.
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Does the same Guid lookup as GetDataSet, with the rows ordered by the caller's list. A
	''' Nothing strOrderBy skips the pattern check and is handed to OrderByTerm as it is.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidSpecialID As System.Guid) As clsDsPosSpecials

		Try

			' strOrderBy is joined into the SQL text, so it is checked first. Only column
			' names, each with an optional ASC or DESC, pass. For example, "[SpecialName]
			' DESC, SpecialTotal" passes, while quotes, parentheses, dashes and semicolons
			' fail.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' This throw is inside the Try, so the general catch below wraps it a second time,
				' with this message kept inside the outer one.
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If

			' The checked list, passed through OrderByTerm, is the only caller text joined into
			' this SQL; the id still goes as a parameter.
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]" & _
			 " WHERE [SpecialID] = @SpecialID ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataSetSort = New clsDsPosSpecials()
					sdaAdapter.Fill(GetDataSetSort, "PosSpecials")

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Runs the same query and returns the same result shape as GetDataSet for the same id, under
	''' the GetRecord name in its error message.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal guidSpecialID As System.Guid) As clsDsPosSpecials

		Try

			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]" & _
			 " WHERE [SpecialID] = @SpecialID"

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetRecord = New clsDsPosSpecials()
					sdaAdapter.Fill(GetRecord, "PosSpecials")

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetRecord: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDsPosSpecials

		Try

			Dim aslWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			'Build WHERE clause in-line
			For Each sp As SqlParameter In aspParams
				' A name without a leading @ is refused before any SQL runs; like the ORDER BY
				' check, this exception is itself wrapped by the catch below.
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' Trim removes @ from both ends, so @SpecialID yields the column [SpecialID]. A
				' parameter whose Value is DBNull produces a test against NULL with =, which
				' matches no rows under the default ANSI_NULLS setting.
				aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			'If we have some fields to include in WHERE clause
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using sccCommand As New SqlCommand(strSQL, scConnection)

				sccCommand.CommandTimeout = 30
				' The same SqlParameter objects named in the WHERE text are attached here, so
				' every placeholder gets its value; the names in the text and in this collection
				' must stay in step.
				sccCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(sccCommand)

					GetRecord = New clsDsPosSpecials()
					sdaAdapter.Fill(GetRecord, "PosSpecials")

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetRecord: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDsPosSpecials

		Try

			Dim aslWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			'Build WHERE clause in-line
			For Each sp As SqlParameter In aspParams
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' The choice rests on the runtime type of Value. A Guid, Boolean, number or DBNull
				' keeps =, while a string without wildcards behaves through LIKE much as an exact
				' match.
				If TypeOf sp.Value Is String Then
					aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			'If we have some fields to include in WHERE clause
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using sccCommand As New SqlCommand(strSQL, scConnection)

				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(sccCommand)

					GetRecordLike = New clsDsPosSpecials()
					sdaAdapter.Fill(GetRecordLike, "PosSpecials")

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetRecord: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Reads the whole table inside the given transaction and returns the first row the server
	''' sends, or Nothing when the table is empty. With no ORDER BY, which row comes first is not
	''' fixed.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrPosSpecials

		Try

			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			' Passing stTransaction enlists the command in the caller's transaction; when the
			' connection has a pending local transaction, SqlCommand refuses to run a command
			' without it.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					Using dtTable As New clsDtPosSpecials()

						' Fill loads every matching row into the typed table, even though only the
						' first is kept.
						sdaAdapter.Fill(dtTable)
						If (dtTable.Rows.Count > 0) Then
							' With Option Strict Off, the DataRow from Rows(0) is converted to
							' clsDrPosSpecials at run time, with no explicit cast.
							GetDataRow = dtTable.Rows(0)
						Else
							GetDataRow = Nothing
						End If

					End Using

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Builds the equality filter as GetRecord does, runs it inside the transaction, and returns
	''' the first matching row or Nothing. An empty parameter list makes it behave like the
	''' unfiltered overload above.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDrPosSpecials

		Try

			Dim aslWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			'Build WHERE clause in-line
			For Each sp As SqlParameter In aspParams
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			'If we have some fields to include in WHERE clause
			If aslWhere.Count > 0 Then
				' Join puts AND only between tests, so a single parameter gives a plain WHERE
				' [Column] = @Column.
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using sccCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(sccCommand)

					Using dtTable As New clsDtPosSpecials()

						sdaAdapter.Fill(dtTable)
						If (dtTable.Rows.Count > 0) Then
							GetDataRow = dtTable.Rows(0)
						Else
							GetDataRow = Nothing
						End If

					End Using

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Combines the LIKE rule of GetRecordLike with the first-row-or-Nothing result of GetDataRow.
	''' When a pattern matches several rows, the one returned depends on the order the server sends
	''' them in.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDrPosSpecials

		Try

			Dim aslWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			'Build WHERE clause in-line
			For Each sp As SqlParameter In aspParams
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				If TypeOf sp.Value Is String Then
					aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			'If we have some fields to include in WHERE clause
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using sccCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(sccCommand)

					Using dtTable As New clsDtPosSpecials()

						sdaAdapter.Fill(dtTable)
						If (dtTable.Rows.Count > 0) Then
							GetDataRowLike = dtTable.Rows(0)
						Else
							GetDataRowLike = Nothing
						End If

					End Using

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Looks up the id inside the transaction; an unknown id returns Nothing rather than throwing.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialID As System.Guid) As clsDrPosSpecials

		Try

			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]" & _
			 " WHERE [SpecialID] = @SpecialID"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					Using dtTable As New clsDtPosSpecials()

						sdaAdapter.Fill(dtTable)
						If (dtTable.Rows.Count > 0) Then
							GetDataRow = dtTable.Rows(0)
						Else
							GetDataRow = Nothing
						End If

					End Using

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Returns every row of the table as a new typed table, read inside the transaction; an empty
	''' table gives an empty result, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtPosSpecials

		Try

			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataTable = New clsDtPosSpecials()
					sdaAdapter.Fill(GetDataTable)

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Returns the whole table, ordered by the caller's list after the same pattern check used by
	''' GetDataSetSort.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtPosSpecials

		Try

			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If

			' Unlike the WHERE filters, the ORDER BY keyword is always written here, so the result
			' of OrderByTerm alone decides the sort.
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataTableSort = New clsDtPosSpecials()
					sdaAdapter.Fill(GetDataTableSort)

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Returns all rows matching every parameter by equality, read inside the transaction; column
	''' names come from the parameter names as in GetRecord.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDtPosSpecials

		Try

			Dim aslWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			'Build WHERE clause in-line
			For Each sp As SqlParameter In aspParams
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			'If we have some fields to include in WHERE clause
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using sccCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(sccCommand)

					GetDataTable = New clsDtPosSpecials()
					sdaAdapter.Fill(GetDataTable)

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Applies the equality filter first, then the caller's ordering, both in one statement run
	''' inside the transaction.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDtPosSpecials

		Try

			Dim aslWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			'Build WHERE clause in-line
			For Each sp As SqlParameter In aspParams
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			'If we have some fields to include in WHERE clause
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If
			' The sort text is checked only after the WHERE clause is built, so a parameter
			' missing its @ is reported before a bad sort list.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			' ORDER BY follows the WHERE clause when there are parameters, or follows the table
			' name directly when there are none.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sccCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(sccCommand)

					GetDataTableSort = New clsDtPosSpecials()
					sdaAdapter.Fill(GetDataTableSort)

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Returns all rows matching the parameters, with strings compared by LIKE and other values by
	''' equality, read inside the transaction.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDtPosSpecials

		Try

			Dim aslWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			'Build WHERE clause in-line
			For Each sp As SqlParameter In aspParams
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				If TypeOf sp.Value Is String Then
					aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			'If we have some fields to include in WHERE clause
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using sccCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(sccCommand)

					GetDataTableLike = New clsDtPosSpecials()
					sdaAdapter.Fill(GetDataTableLike)

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Uses the same filter as GetDataTableLike, then the checked sort list. A wildcard search can
	''' therefore come back in a fixed order, for example sorted by [SpecialName].
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter()) As clsDtPosSpecials

		Try

			Dim aslWhere As New List(Of String)
			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			'Build WHERE clause in-line
			For Each sp As SqlParameter In aspParams
				If sp.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				If TypeOf sp.Value Is String Then
					aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aslWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			'If we have some fields to include in WHERE clause
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If
			' As in GetDataTableSort, a Nothing list skips the pattern check and is passed
			' straight to OrderByTerm.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sccCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(sccCommand)

					GetDataTableLikeSort = New clsDtPosSpecials()
					sdaAdapter.Fill(GetDataTableLikeSort)

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

	''' <summary>
	''' Looks up the id inside the transaction and returns a table rather than a row, so an unknown
	''' id yields zero rows instead of Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialID As System.Guid) As clsDtPosSpecials

		Try

			Dim strSQL As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]" & _
			 " WHERE [SpecialID] = @SpecialID"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					GetDataTable = New clsDtPosSpecials()
					sdaAdapter.Fill(GetDataTable)

				End Using

			End Using

		Catch ex As ThreadAbortException

			Throw

		Catch err As Exception

			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " & err.Message, err)

		End Try

	End Function

End Class
