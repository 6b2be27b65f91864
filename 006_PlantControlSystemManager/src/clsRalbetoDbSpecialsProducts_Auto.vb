' Builds and runs SQL against the SpecialsProducts table, which has the columns SpecialID,
' ProductID and SpecialPrice. The Fill family loads matching rows into the "SpecialsProducts"
' table of a caller's DataSet, and the Delete family removes rows. Each operation comes in several
' variants: one filters by the two key columns, one builds a WHERE clause from named
' SqlParameters, and one adds a caller's transaction. The Sort variants send the ORDER BY text
' through CheckedSpecialsProductsOrderBy before appending it. Every method turns a failure into an
' ApplicationException that keeps the cause as InnerException, except a ThreadAbortException,
' which passes through unwrapped.
Partial Friend NotInheritable Class clsRalbetoDbSpecialsProducts

#Region "Fill datasets"

	''' <summary>
	''' Returns the ORDER BY text unchanged when it is a comma-separated list of bare column names,
	''' each optionally in square brackets and followed by ASC or DESC, in any letter case. Any
	''' other text throws.
	''' </summary>
	Private Shared Function CheckedSpecialsProductsOrderBy(ByVal strOrderBy As String) As String
		' The pattern must match the whole string, and spaces are allowed around names and commas.
		' For example, "SpecialPrice desc, [ProductID]" passes. "SpecialPrice DESC;" fails because
		' of the semicolon, "dbo.SpecialPrice" fails because of the dot, and an empty string fails
		' because at least one word character is required.
		If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
			"^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
			Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			' A null argument also lands here because of the OrElse test, and the message then
			' ends right after the colon.
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If
		Return strOrderBy
	End Function

	''' <summary>
	''' Loads rows that match every given parameter on the connection, with no transaction. A
	''' string-valued parameter matches with LIKE, so its value can carry % or _ wildcards. Any
	''' other value must match exactly.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSqlStatement As String
			Dim astrWhere As New Generic.List(Of String)
			Dim spParam As SqlClient.SqlParameter
			' The column list is fixed, so the DataTable filled by every overload gets the same
			' three columns.
			strSqlStatement = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"
			For Each spParam In aspParams
				' The name after '@' becomes the column name in the WHERE clause, so the leading
				' '@' is required. A name without it is rejected before any SQL is built.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value. A DBNull or integer value gives
				' "=", and only a String gives LIKE.
				If TypeOf spParam.Value Is String Then
					' Trim strips '@' from both ends of the name. For example, "@ProductID" gives
					' "[ProductID] LIKE @ProductID", and the parameter object itself supplies the
					' value.
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' Conditions are joined with AND, so two parameters give "... WHERE [SpecialID] =
			' @SpecialID AND [ProductID] LIKE @ProductID". With no parameters, no WHERE is added
			' and every row is returned.
			If astrWhere.Count > 0 Then strSqlStatement &= " WHERE " & _
				Join(astrWhere.ToArray, " AND ")
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection)
				' Fifteen seconds, half of SqlCommand's default of 30. The same limit is set on
				' every command in this class.
				scmdCommand.CommandTimeout = 15
				' The caller's SqlParameter objects are attached to this command directly. A
				' parameter that already belongs to another command's collection makes this call
				' throw.
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					' SqlDataAdapter.Fill opens a closed connection and closes it again
					' afterwards, and it leaves an already open connection open. Rows are added to
					' the "SpecialsProducts" table, which is created if it is missing, so repeated
					' calls accumulate rows in the same DataSet.
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			' Rethrown as is, so the general handler below never wraps a thread abort in an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' All Fill overloads use the same "clsRalbetoDbSpecialsProducts.Fill" prefix. The original
			' exception is kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same as FillLike, with the validated ORDER BY appended after the WHERE clause.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSqlStatement As String
			Dim astrWhere As New Generic.List(Of String)
			Dim spParam As SqlClient.SqlParameter
			strSqlStatement = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSqlStatement &= " WHERE " & _
				Join(astrWhere.ToArray, " AND ")
			' The sort text is checked only after the parameter loop, so a bad parameter name is
			' reported before a bad sort order.
			strSqlStatement &= " ORDER BY " & CheckedSpecialsProductsOrderBy(strOrderBy)
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Loads the single row whose SpecialID and ProductID both match. If no row matches, nothing is
	''' added to the DataSet.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
		ByVal intSpecialID As Int32, ByVal intProductID As Int32)
		Try
			Dim strSqlStatement As String = _
				"SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] " & _
				"WHERE [SpecialID] = @SpecialID " & _
				"AND [ProductID] = @ProductID"
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection)
				scmdCommand.CommandTimeout = 15
				' AddWithValue infers the SQL type from the Int32 argument, so both key parameters
				' are sent as int.
				scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
				scmdCommand.Parameters.AddWithValue("@ProductID", intProductID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Key lookup with a validated ORDER BY. An invalid sort text throws while the statement string
	''' is being built, before any command exists, and it is still wrapped by the catch below.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		ByVal scConnection As SqlClient.SqlConnection, ByVal intSpecialID As Int32, ByVal intProductID As Int32)
		Try
			Dim strSqlStatement As String = _
				"SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] " & _
				"WHERE [SpecialID] = @SpecialID " & _
				"AND [ProductID] = @ProductID " & _
				"ORDER BY " & CheckedSpecialsProductsOrderBy(strOrderBy)
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
				scmdCommand.Parameters.AddWithValue("@ProductID", intProductID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Loads every row of the table through the caller's connection and transaction. The
	''' transaction must belong to that same connection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
		ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSqlStatement As String = _
				"SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"
			' Passing the transaction lets the read take part in the caller's uncommitted work on
			' this connection.
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 15
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Loads all rows in the validated order, inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSqlStatement As String = _
				"SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] ORDER BY " & CheckedSpecialsProductsOrderBy(strOrderBy)
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 15
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Filters by the given parameters inside a transaction. Unlike FillLike, every parameter
	''' matches with "=", including string values, so % in a string is compared literally.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
		ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSqlStatement As String
			Dim astrWhere As New Generic.List(Of String)
			Dim spParam As SqlClient.SqlParameter
			strSqlStatement = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Exact equality even for strings, for example "[SpecialPrice] = @SpecialPrice".
				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSqlStatement &= " WHERE " & _
				Join(astrWhere.ToArray, " AND ")
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' The transactional equality filter plus a validated ORDER BY. With no parameters, this
	''' returns the whole table sorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSqlStatement As String
			Dim astrWhere As New Generic.List(Of String)
			Dim spParam As SqlClient.SqlParameter
			strSqlStatement = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSqlStatement &= " WHERE " & _
				Join(astrWhere.ToArray, " AND ")
			strSqlStatement &= " ORDER BY " & CheckedSpecialsProductsOrderBy(strOrderBy)
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' The transactional counterpart of the first FillLike: string values match with LIKE and
	''' others with "=".
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
		ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSqlStatement As String
			Dim astrWhere As New Generic.List(Of String)
			Dim spParam As SqlClient.SqlParameter
			strSqlStatement = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The same type test as in the non-transactional FillLike, so both variants build
				' identical WHERE clauses for the same parameters.
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSqlStatement &= " WHERE " & _
				Join(astrWhere.ToArray, " AND ")
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional LIKE filtering with a validated ORDER BY appended after the conditions.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSqlStatement As String
			Dim astrWhere As New Generic.List(Of String)
			Dim spParam As SqlClient.SqlParameter
			strSqlStatement = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSqlStatement &= " WHERE " & _
				Join(astrWhere.ToArray, " AND ")
			' The ORDER BY always follows the WHERE clause, or the FROM clause when there are no
			' parameters.
			strSqlStatement &= " ORDER BY " & CheckedSpecialsProductsOrderBy(strOrderBy)
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Key lookup inside the caller's transaction. At most the rows matching both keys are added.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
		ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSpecialID As Int32, ByVal intProductID As Int32)
		Try
			Dim strSqlStatement As String = _
				"SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] " & _
				"WHERE [SpecialID] = @SpecialID " & _
				"AND [ProductID] = @ProductID"
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
				scmdCommand.Parameters.AddWithValue("@ProductID", intProductID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, "SpecialsProducts")
				End Using
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

#End Region ' Fill datasets

#Region "Delete"

	''' <summary>
	''' Deletes the row matching both keys. This overload needs no connection from the caller.
	''' </summary>
	Friend Shared Sub Delete(ByVal intSpecialID As Int32, ByVal intProductID As Int32)
		Try
			Dim strSqlStatement As String = _
				"DELETE FROM [SpecialsProducts] " & _
				"WHERE [SpecialID] = @SpecialID " & _
				"AND [ProductID] = @ProductID"
			' Uses a separate connection from Connection.RalbetoConnectionString, so this delete takes
			' no part in any caller's transaction.
			Using sconConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				sconConnection.Open()
				Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, sconConnection)
					scmdCommand.CommandTimeout = 15
					scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
					scmdCommand.Parameters.AddWithValue("@ProductID", intProductID)
					' The affected-row count is discarded, so deleting keys that match no row
					' completes without error.
					scmdCommand.ExecuteNonQuery()
				End Using
				' Closes explicitly. Disposing the connection at End Using would close it anyway.
				sconConnection.Close()
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Delete: Error deleting data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes rows matching every parameter by equality, on a connection this method opens itself.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSqlStatement As String
			Dim astrWhere As New Generic.List(Of String)
			Dim spParam As SqlClient.SqlParameter
			strSqlStatement = "DELETE FROM [SpecialsProducts]"
			Using sconConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				' The connection is opened before the parameter names are checked, so a bad name
				' throws with the connection open. The Using block still disposes it.
				sconConnection.Open()
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				Next
				' With no parameters, no WHERE is added, and the statement deletes every row of
				' the table.
				If astrWhere.Count > 0 Then strSqlStatement &= " WHERE " & _
					Join(astrWhere.ToArray, " AND ")
				Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, sconConnection)
					scmdCommand.CommandTimeout = 15
					scmdCommand.Parameters.AddRange(aspParams)
					scmdCommand.ExecuteNonQuery()
				End Using
				sconConnection.Close()
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Delete: Error deleting data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Key delete on the caller's connection. ExecuteNonQuery does not open a connection, so the
	''' connection must already be open.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
		ByVal intSpecialID As Int32, ByVal intProductID As Int32)
		Try
			Dim strSqlStatement As String = _
				"DELETE FROM [SpecialsProducts] " & _
				"WHERE [SpecialID] = @SpecialID " & _
				"AND [ProductID] = @ProductID"
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
				scmdCommand.Parameters.AddWithValue("@ProductID", intProductID)
				' The call runs outside any transaction. If the caller's connection has an open
				' transaction, SqlClient requires it to be set on the command, which this overload
				' never does.
				scmdCommand.ExecuteNonQuery()
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Delete: Error deleting data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Parameter-filtered delete on the caller's already open connection. As in the other variants,
	''' no parameters means all rows are deleted.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSqlStatement As String
			Dim astrWhere As New Generic.List(Of String)
			Dim spParam As SqlClient.SqlParameter
			strSqlStatement = "DELETE FROM [SpecialsProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values are also compared with "=" here, because the Delete variants never
				' use LIKE.
				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSqlStatement &= " WHERE " & _
				Join(astrWhere.ToArray, " AND ")
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddRange(aspParams)
				scmdCommand.ExecuteNonQuery()
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Delete: Error deleting data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Key delete inside the caller's transaction. It is undone if the caller rolls back.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
		ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSpecialID As Int32, ByVal intProductID As Int32)
		Try
			Dim strSqlStatement As String = _
				"DELETE FROM [SpecialsProducts] " & _
				"WHERE [SpecialID] = @SpecialID " & _
				"AND [ProductID] = @ProductID"
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
				scmdCommand.Parameters.AddWithValue("@ProductID", intProductID)
				scmdCommand.ExecuteNonQuery()
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Delete: Error deleting data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Parameter-filtered delete inside the caller's transaction. An empty parameter list clears
	''' the table within that transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
		ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSqlStatement As String
			Dim astrWhere As New Generic.List(Of String)
			Dim spParam As SqlClient.SqlParameter
			strSqlStatement = "DELETE FROM [SpecialsProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSqlStatement &= " WHERE " & _
				Join(astrWhere.ToArray, " AND ")
			Using scmdCommand As New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 15
				scmdCommand.Parameters.AddRange(aspParams)
				' The caller's parameter objects are attached here. Reusing the same objects in a
				' later command needs them to be removed from this command first.
				scmdCommand.ExecuteNonQuery()
			End Using
		Catch tax As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Every Delete overload uses this same prefix, so the message does not show which
			' variant failed.
			Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Delete: Error deleting data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub

#End Region ' Delete

End Class
