' Reads rows of the ProductCategory table into a caller's DataSet and deletes rows from it, using
' shared methods that each build one SQL statement and run it through SqlClient. The fill variants
' differ in three ways: the filter (none, equality per parameter, LIKE for string values, or a
' single fldProductCategoryID), an optional ORDER BY taken from OrderByTerm, and an optional
' SqlTransaction that the command joins. Filters are built from SqlParameter names: each name,
' with its '@' removed, becomes the bracketed column it is compared against, and the parameter
' itself supplies the value. Every fill writes the same nine columns into the DataSet table named
' ProductCategory. The Delete methods open and close their own connection from
' modGlobals.Connection.PcsConnectionString instead of using a caller's connection or transaction.
' Errors other than thread aborts come back wrapped in ApplicationException, with the original
' kept as the inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductCategory

#Region " Structure-Based Fill Methods "

	''' <summary>
	''' Loads every row, sorted by whatever OrderByTerm returns for strOrderBy; the sort term is
	''' concatenated into the SQL text rather than passed as a parameter.
	''' </summary>
	Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection) 'AutoFill By Sort With No WhereClause

		Try
			' ORDER BY follows FROM directly here because there is no WHERE clause to place
			' between them.
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory] ORDER BY " & OrderByTerm(strOrderBy)

			' Both Using blocks dispose the command and the adapter even when Fill throws. The
			' connection belongs to the caller: DataAdapter.Fill opens a closed connection for the
			' call and closes it again, and it leaves an open connection open.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					' Fill adds the result rows to the DataSet table named ProductCategory and
					' creates that table on first use; calling again with the same DataSet does
					' not clear it first.
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so it is not wrapped into the
			' ApplicationException below, where callers catching it by type would miss it.
			Throw

		Catch ex As Exception
			' Every other failure, including a timeout after the 30-second CommandTimeout, is
			' wrapped with the table name, and the original is kept as InnerException.
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Returns rows that match every parameter by equality; with no parameters the WHERE clause is
	''' omitted and the whole table is loaded.
	''' </summary>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory]"
			Dim asWhere As New List(Of String)
			Dim spCurrent As SqlParameter

			' Each parameter's name doubles as its column name, so names must match
			' ProductCategory columns exactly apart from the leading '@'.
			For Each spCurrent In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then
					' This check runs before any SQL is sent; the Catch below wraps the exception
					' again, so callers see it as the InnerException of the Fill error.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				' Trim removes '@' from both ends, so '@ProductID' yields '[ProductID] =
				' @ProductID'; the column and the placeholder come from the same string.
				asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If asWhere.Count > 0 Then
				' Joining with AND means all conditions must hold: @ProductID and
				' @ProductCategoryActive give 'WHERE [ProductID] = @ProductID AND
				' [ProductCategoryActive] = @ProductCategoryActive'.
				strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				' The placeholders written into the WHERE text are bound by name to these same
				' parameters, which is why the text and the collection are built from one array.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Applies the same equality filter as the parameter Fill, then sorts; the ORDER BY is appended
	''' only after the WHERE clause is complete, because SQL requires it to come last.
	''' </summary>
	Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory]"
			Dim asWhere As New List(Of String)
			Dim spCurrent As SqlParameter

			For Each spCurrent In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			' With one parameter @ProductID, the text ends '... WHERE [ProductID] = @ProductID
			' ORDER BY ' followed by the OrderByTerm result.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Works like the equality Fill, but a parameter whose Value is a String is compared with LIKE;
	''' no wildcards are added here, so a caller wanting a pattern puts % or _ into the value
	''' itself.
	''' </summary>
	Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory]"
			Dim asWhere As New List(Of String)
			Dim spCurrent As SqlParameter

			For Each spCurrent In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				' The branch depends on the runtime type of Value, not on the parameter's
				' SqlDbType. For example, Value "Blu%" on @ProductCategoryDescription gives
				' '[ProductCategoryDescription] LIKE @ProductCategoryDescription', while a DBNull
				' or numeric value takes the '=' branch.
				If TypeOf spCurrent.Value Is String Then
					asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					' A DBNull value lands here, and '=' against NULL matches no row under SQL
					' Server's default ANSI_NULLS setting.
					asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Combines FillLike's mixed LIKE and equality filter with a trailing ORDER BY from
	''' OrderByTerm.
	''' </summary>
	Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory]"
			Dim asWhere As New List(Of String)
			Dim spCurrent As SqlParameter

			For Each spCurrent In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				If TypeOf spCurrent.Value Is String Then
					asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next

			' With no parameters this becomes an unfiltered read of the whole table, still sorted
			' by the clause below.
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Loads the row with that fldProductCategoryID, or no row if none matches; the placeholder
	''' name is fixed, so no '@' check is needed.
	''' </summary>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldProductCategoryID As Int64)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Int64 argument, which maps to bigint.
				cmdToExecute.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' The same key lookup with ORDER BY appended after the WHERE clause in one literal.
	''' </summary>
	Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldProductCategoryID As Int64)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Loads the whole table through a command enlisted in stTransaction, which must have been
	''' started on scConnection, because SqlClient rejects a command whose transaction belongs to
	''' another connection.
	''' </summary>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory]"

			' The three-argument constructor attaches the transaction; SqlClient refuses to run a
			' command without it on a connection that has a pending local transaction.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Transactional counterpart of the first FillSort: the whole table, sorted, read inside
	''' stTransaction.
	''' </summary>
	Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory] ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Transactional form of the equality-filtered Fill; reads made inside stTransaction see rows
	''' that transaction has changed but not yet committed.
	''' </summary>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory]"
			Dim asWhere As New List(Of String)
			Dim spCurrent As SqlParameter

			For Each spCurrent In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			' The WHERE text is complete before the command is created, and the transaction is
			' attached at construction, so the statement runs entirely inside stTransaction.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Transactional form of the equality filter followed by a sort.
	''' </summary>
	Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory]"
			Dim asWhere As New List(Of String)
			Dim spCurrent As SqlParameter

			For Each spCurrent In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			' As in the other sorted variants, ORDER BY goes after the WHERE clause and is
			' appended even when there is no filter.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Transactional form of FillLike, with the same rule that a String value means LIKE.
	''' </summary>
	Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory]"
			Dim asWhere As New List(Of String)
			Dim spCurrent As SqlParameter

			For Each spCurrent In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				' The same type test as FillLike: a String value selects LIKE, and any other value
				' selects '='.
				If TypeOf spCurrent.Value Is String Then
					asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Transactional form of FillLikeSort: the mixed LIKE and equality filter, then the OrderByTerm
	''' sort, inside stTransaction.
	''' </summary>
	Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory]"
			Dim asWhere As New List(Of String)
			Dim spCurrent As SqlParameter

			For Each spCurrent In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				If TypeOf spCurrent.Value Is String Then
					asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Key lookup inside stTransaction; an insert or delete made earlier in the same transaction is
	''' reflected in what comes back.
	''' </summary>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProductCategoryID As Int64)

		Try
			Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
									"[ProductCategoryForeColor], " & _
									"[ProductCategoryBackColor], " & _
									"[ProductCategorySortOrder], " & _
									"[ProductCategoryDescription], " & _
									"[ProductID], " & _
									"[ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

			Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' As in the non-transactional key lookup, the Int64 argument is bound as bigint.
				cmdToExecute.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "ProductCategory")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region " Delete Methods "

	''' <summary>
	''' Deletes the row whose fldProductCategoryID matches; an absent ID affects zero rows and
	''' raises nothing, because the count from ExecuteNonQuery is discarded.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngfldProductCategoryID As Int64)

		Try
			Dim strSQL As String = "DELETE FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"


			' A new connection is opened for this call alone, so the delete commits on its own and
			' cannot join a caller's transaction or be rolled back with it.
			Using scTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scTemp.Open()
				Using cmdToExecute As New SqlCommand(strSQL, scTemp)
					cmdToExecute.CommandTimeout = 30

					'ADD PARAMETERS
					cmdToExecute.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

					' ExecuteNonQuery needs an open connection, which is why Open comes first
					' here, while the Fill methods can leave opening to the adapter.
					cmdToExecute.ExecuteNonQuery()
				End Using
				' On the normal path Close runs before the Using disposes the connection; on an
				' exception, Dispose alone releases it.
				scTemp.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductCategory.Delete: Error deleting data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes every row that matches all the parameters by equality, with the condition built as
	''' in the filtered fills; with no parameters no WHERE is added, and the statement removes every
	''' row in ProductCategory.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String = "DELETE FROM [ProductCategory]"
			Dim asWhere As New List(Of String)
			Dim spCurrent As SqlParameter

			Using scTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scTemp.Open()
				'Loop through arguments and establish where clause
				For Each spCurrent In aspParams
					If Not spCurrent.ParameterName.StartsWith("@") Then
						' A failed name check leaves through the Using block, which disposes the
						' connection that was already opened.
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
					End If
					' For example, @ProductID with value 7 produces 'DELETE FROM [ProductCategory]
					' WHERE [ProductID] = @ProductID', which removes every row whose ProductID is
					' 7.
					asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				Next

				If asWhere.Count > 0 Then
					strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
				End If


				Using cmdToExecute As New SqlCommand(strSQL, scTemp)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					' The number of deleted rows is not returned, so callers cannot tell from this
					' method whether anything matched.
					cmdToExecute.ExecuteNonQuery()
				End Using
				scTemp.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Wrapped like the fill errors but labelled Delete; a failed '@' check becomes the
			' InnerException of this exception.
			Throw New ApplicationException("clsDbProductCategory.Delete: Error deleting data from table ""ProductCategory"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

End Class
