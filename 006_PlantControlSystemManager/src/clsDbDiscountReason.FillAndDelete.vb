' Reads and deletes rows of the DiscountReason table, always selecting the same three columns and
' loading results into a caller-supplied DataSet under the table name "DiscountReason". The
' overloads differ in three ways. The first is who supplies the connection: the first FillSort and
' both Delete methods open their own from Connection.PcsConnectionString, while the rest use the
' caller's, some with a transaction. The second is how rows are filtered: not at all, by ID, or by
' equality or LIKE tests built from SqlParameter names. The third is whether OrderByTerm's result
' follows ORDER BY. Failures are wrapped in ApplicationException with the original kept as
' InnerException, except ThreadAbortException, which is rethrown as is.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDiscountReason

	''' <summary>
	''' Fill the data set based on the applied sort order.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal lngfldDiscountResonID As Long)
		' Opens and closes its own connection, so it needs no caller state but cannot join a
		' caller's transaction; the sort only changes the result when more than one row carries
		' the requested ID.
		Try
			' Define SQL Statement.
		Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
		"[fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID ORDER BY " & OrderByTerm(strOrderBy)

			Using cnT As New SqlConnection(Connection.PcsConnectionString)
				cnT.Open()

				Using cmT As New SqlCommand(strSQL, cnT)
					cmT.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long, so the ID travels as a
					' bigint parameter bound to the command rather than text spliced into the
					' statement.
					cmT.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)

					Using daT As New SqlDataAdapter(cmT)
						' Fill adds rows to the DataSet table named DiscountReason and creates
						' that table on first use; a second call on the same DataSet adds the rows
						' again unless the table has a primary key, in which case matching rows
						' are refreshed.
						daT.Fill(dsDataSet, "DiscountReason")

					End Using
				End Using

				cnT.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' This handler sits before the general one so a thread abort is rethrown unchanged;
			' swapping the two catches would wrap it like any other error.
			Throw
		Catch ex As Exception
			' The message prefix reads Fill for every fill overload, so the stack trace of the
			' kept InnerException is what tells which overload failed.
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the default sort order.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection)
		' Uses the caller's connection: SqlDataAdapter.Fill opens it if it is closed and closes it
		' again afterwards, but leaves an already open connection open, so the caller owns its
		' lifetime.
		Try
			' Define SQL Statement.
		Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
		"[fldDiscountResonActive] FROM [DiscountReason]"

			Using cmT As New SqlCommand(strSQL, scConnection)
				' CommandTimeout is in seconds; a query running longer fails and is wrapped by the
				' handler below.
				cmT.CommandTimeout = 30

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied sort order.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection)
		' No filter, so every row is returned, ordered by whatever OrderByTerm returns for
		' strOrderBy.
		Try
			' Define SQL Statement.
		Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
		"[fldDiscountResonActive] FROM [DiscountReason] ORDER BY " & OrderByTerm(strOrderBy)

			Using cmT As New SqlCommand(strSQL, scConnection)
				cmT.CommandTimeout = 30

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied filter.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams As SqlParameter())
		Try
			' Build SQL Statement.
			' Column List.
			Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
			"[fldDiscountResonActive] FROM [DiscountReason]"

			' WHERE Clause.
			Dim astrParams As New List(Of String)
			' Each parameter name doubles as a column name: "@fldDiscountResonActive" produces
			' "[fldDiscountResonActive] = @fldDiscountResonActive". A name without the leading "@"
			' stops the method before any SQL is sent.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips "@" from both ends of the name, and the column name is not checked
				' here, so a name that is no column of DiscountReason only fails when the server
				' runs the statement.
				astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			' Conditions are joined with AND. For example, two parameters give "WHERE
			' [fldDiscountResonID] = @fldDiscountResonID AND [fldDiscountResonActive] =
			' @fldDiscountResonActive". With no parameters, no WHERE is added and every row comes
			' back.
			If astrParams.Count > 0 Then _
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

			Using cmT As New SqlCommand(strSQL, scConnection)
				cmT.CommandTimeout = 30
				' AddRange attaches the caller's SqlParameter objects themselves; an instance
				' still held by another command's collection cannot be added, so callers should
				' pass new parameter objects on each call.
				cmT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied filter and sort order.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		' Same filter building as the filtered Fill, with the sort term appended after the WHERE
		' clause so the clauses stay in the order SQL requires.
		Try
			' Build SQL Statement.
			' Column List.
			Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
			"[fldDiscountResonActive] FROM [DiscountReason]"

			' WHERE Clause.
			Dim astrParams As New List(Of String)
			' Parameter names must start with "@"; the rest of the name is used as the column to
			' compare.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			' No parameters means no WHERE, and the whole table is returned in sorted order.
			If astrParams.Count > 0 Then _
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			' The ORDER BY text is appended as given, so it must be a valid column list.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmT As New SqlCommand(strSQL, scConnection)
				cmT.CommandTimeout = 30
				' The same parameter objects named in the WHERE text are bound here, so their
				' names and the placeholders always agree.
				cmT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied filter.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams As SqlParameter())
		' Like the filtered Fill, except that string values are matched with LIKE instead of
		' equality.
		Try
			' Build SQL Statement.
			' Column List.
			Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
			"[fldDiscountResonActive] FROM [DiscountReason]"

			' WHERE Clause.
			Dim astrParams As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' A string value becomes a LIKE test, so the caller supplies any wildcards. For
				' example, "Dam%" on @fldDiscountResonDescription matches descriptions starting
				' with "Dam". A string without wildcards behaves much like an equality test.
				If TypeOf spParam.Value Is String Then
					astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					' Any value that is not a String, such as a Boolean for
					' @fldDiscountResonActive or a Long ID, gets a plain equality test.
					astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			' Tests are joined with AND, so every LIKE and equality condition must hold for a row
			' to be returned.
			If astrParams.Count > 0 Then _
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

			Using cmT As New SqlCommand(strSQL, scConnection)
				cmT.CommandTimeout = 30
				cmT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied filter and sort order.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		' Combines the LIKE-or-equality filter of FillLike with the sort term appended after the
		' WHERE clause.
		Try
			' Build SQL Statement.
			' Column List.
			Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
			"[fldDiscountResonActive] FROM [DiscountReason]"

			' WHERE Clause.
			Dim astrParams As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice between LIKE and = is made per parameter from its value's type, so
				' one call can mix both kinds of test.
				If TypeOf spParam.Value Is String Then
					astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If astrParams.Count > 0 Then _
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			' Appended after any WHERE clause, so it applies whether or not parameters were given.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmT As New SqlCommand(strSQL, scConnection)
				cmT.CommandTimeout = 30
				cmT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the primary key.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal lngfldDiscountResonID As Long)
		' Looks up by ID on the caller's connection; a connection passed in closed is opened and
		' closed again by Fill.
		Try
			' Define SQL Statement.
		Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
		"[fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"

			Using cmT As New SqlCommand(strSQL, scConnection)
				cmT.CommandTimeout = 30
				' The ID is bound as a parameter, so the SQL text is the same for every ID.
				cmT.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)

				Using daT As New SqlDataAdapter(cmT)
					' An ID with no matching row adds nothing to the table and raises no error.
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied sort order.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal lngfldDiscountResonID As Long)
		' Same ID lookup on the caller's connection, with the sort term appended after the WHERE
		' clause.
		Try
			' Define SQL Statement.
		Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
		"[fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID ORDER BY " & OrderByTerm(strOrderBy)

			Using cmT As New SqlCommand(strSQL, scConnection)
				cmT.CommandTimeout = 30
				' The same placeholder name is used in the SQL text above, and the two must match
				' for the command to run.
				cmT.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the default sort order.
	''' </summary>
	''' <remarks> Joins records to the currently active transaction.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction)
		' Reads the whole table inside the caller's transaction.
		Try
			' Define SQL Statement.
		Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
		"[fldDiscountResonActive] FROM [DiscountReason]"

			' When the connection has a pending local transaction, SqlClient refuses to run a
			' command that is not given it. Passing it also lets this read see the transaction's
			' uncommitted changes.
			Using cmT As New SqlCommand(strSQL, scConnection, stTransaction)
				cmT.CommandTimeout = 30

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied sort order.
	''' </summary>
	''' <remarks> Joins records to the currently active transaction.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		' Unfiltered, sorted read inside the caller's transaction.
		Try
			' Define SQL Statement.
		Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
		"[fldDiscountResonActive] FROM [DiscountReason] ORDER BY " & OrderByTerm(strOrderBy)

			' The transaction must be the one active on scConnection, or executing the command
			' fails.
			Using cmT As New SqlCommand(strSQL, scConnection, stTransaction)
				cmT.CommandTimeout = 30

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied filter.
	''' </summary>
	''' <remarks> Joins records to the currently active transaction.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		' Equality filter built from parameter names, run inside the caller's transaction.
		Try
			' Build SQL Statement.
			' Column List.
			Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
			"[fldDiscountResonActive] FROM [DiscountReason]"

			' WHERE Clause.
			Dim astrParams As New List(Of String)
			' A name missing the "@" throws before the command is created, leaving the transaction
			' untouched.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If astrParams.Count > 0 Then _
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

			' The transaction is passed to the command so the read runs in it.
			Using cmT As New SqlCommand(strSQL, scConnection, stTransaction)
				cmT.CommandTimeout = 30
				cmT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied filter and sort order.
	''' </summary>
	''' <remarks> Joins records to the currently active transaction.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams As SqlParameter())
		' Equality filter plus sort term, run inside the caller's transaction.
		Try
			' Build SQL Statement.
			' Column List.
			Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
			"[fldDiscountResonActive] FROM [DiscountReason]"

			' WHERE Clause.
			Dim astrParams As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If astrParams.Count > 0 Then _
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			' ORDER BY follows the optional WHERE, so the clauses stay in valid SQL order.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmT As New SqlCommand(strSQL, scConnection, stTransaction)
				cmT.CommandTimeout = 30
				cmT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied filter.
	''' </summary>
	''' <remarks> Joins records to the currently active transaction.</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		' LIKE-or-equality filter run inside the caller's transaction.
		Try
			' Build SQL Statement.
			' Column List.
			Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
			"[fldDiscountResonActive] FROM [DiscountReason]"

			' WHERE Clause.
			Dim astrParams As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String values are compared with LIKE and other values with =, as in the other
				' LIKE overloads.
				If TypeOf spParam.Value Is String Then
					astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If astrParams.Count > 0 Then _
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

			' The command carries the caller's transaction, as SqlClient requires when one is
			' pending.
			Using cmT As New SqlCommand(strSQL, scConnection, stTransaction)
				cmT.CommandTimeout = 30
				cmT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the applied filter and sort order.
	''' </summary>
	''' <remarks> Joins records to the currently active transaction.</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams As SqlParameter())
		' LIKE-or-equality filter and sort term, run inside the caller's transaction.
		Try
			' Build SQL Statement.
			' Column List.
			Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
			"[fldDiscountResonActive] FROM [DiscountReason]"

			' WHERE Clause.
			Dim astrParams As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If astrParams.Count > 0 Then _
				strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
			' The sort term goes after the WHERE clause, or alone when no parameters were given.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmT As New SqlCommand(strSQL, scConnection, stTransaction)
				cmT.CommandTimeout = 30
				cmT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fill the data set based on the primary key.
	''' </summary>
	''' <remarks> Joins records to the currently active transaction.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal lngfldDiscountResonID As Long)
		' ID lookup inside the caller's transaction, so a row inserted earlier in that transaction
		' is already visible.
		Try
			' Define SQL Statement.
		Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], " & _
		"[fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"

			Using cmT As New SqlCommand(strSQL, scConnection, stTransaction)
				cmT.CommandTimeout = 30
				' The ID is bound as a bigint parameter matching the placeholder in the SQL text.
				cmT.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)

				Using daT As New SqlDataAdapter(cmT)
					daT.Fill(dsDataSet, "DiscountReason")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete the record that matches the supplied primary key.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngfldDiscountResonID As Long)
		' Opens its own connection, so the delete runs outside any caller transaction and takes
		' effect on its own.
		Try
			' Define SQL Statement.
		Dim strSQL As String = "DELETE FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"

			Using cnT As New SqlConnection(Connection.PcsConnectionString)
				cnT.Open()

				Using cmT As New SqlCommand(strSQL, cnT)
					cmT.CommandTimeout = 30
					' The ID is bound as a parameter rather than placed in the SQL text.
					cmT.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)

					' The affected-row count is discarded, so deleting an ID that does not exist
					' finishes without error.
					cmT.ExecuteNonQuery()
				End Using

				cnT.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The original exception stays as InnerException under a Delete prefix.
			Throw New ApplicationException("clsDbDiscountReason.Delete: Error deleting data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete records that match the list of parameters.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
		' Deletes every row matching all given column equality tests, on its own connection.
		Try
			' Build SQL Statement.
			' Column List.
			Dim strSQL As String = "DELETE FROM [DiscountReason]"

			' WHERE Clause.
			Dim astrParams As New List(Of String)
			' The connection is opened before the WHERE clause is built, so a misnamed parameter
			' throws while it is open; the Using block still disposes it.
			Using cnT As New SqlConnection(Connection.PcsConnectionString)
				cnT.Open()

				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					' Only equality tests are built here, even for string values, unlike FillLike.
					astrParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				Next
				' With no parameters the statement stays DELETE FROM [DiscountReason] and removes
				' every row in the table.
				If astrParams.Count > 0 Then _
					strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")

				Using cmT As New SqlCommand(strSQL, cnT)
					cmT.CommandTimeout = 30
					' The caller's parameter objects are attached directly, so each call needs
					' instances not already held by another command.
					cmT.Parameters.AddRange(aspParams)

					' The row count is ignored; a filter that matches nothing finishes without
					' error.
					cmT.ExecuteNonQuery()

				End Using

				cnT.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The message names Delete, and the original exception is kept as InnerException.
			Throw New ApplicationException("clsDbDiscountReason.Delete: Error deleting data from table ""DiscountReason"": " & ex.Message, ex)
		End Try
	End Sub

End Class
