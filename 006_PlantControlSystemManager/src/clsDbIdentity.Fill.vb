' Reads rows of the [Identity] table, with columns fldIdentityTable and fldIdentityNumber, into a
' DataTable named "Identity" inside a DataSet that the caller supplies. The overloads differ along
' three axes. The first is how rows are chosen: all rows, one fldIdentityTable key, or a WHERE
' clause built from SqlParameter names, where the Like variants match string values with LIKE. The
' second is whether OrderByTerm adds an ORDER BY. The third is which connection is used: one the
' method opens and closes itself, a caller's connection, or a caller's connection plus its
' transaction. Every overload rethrows a thread abort unchanged and wraps any other failure in an
' ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbIdentity

#Region " Public Methods "

#Region " Fill "

	''' <summary>
	'''   Overloads Fill method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' The filter comes entirely from aspParams. Each parameter's name picks the column and
		' also serves as the placeholder, and its value is sent separately when the command runs.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				' Checked before any SQL is run. A bad name throws here, is caught by the general
				' Catch below, and reaches the caller as "clsDbIdentity.Fill: Error retrieving
				' data ... Parameter name missing leading '@'. Parameter: x".
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' For example, "@fldIdentityTable" yields "[fldIdentityTable] =
				' @fldIdentityTable". Trim strips every leading and trailing '@', so "@@fld" would
				' still give "[fld]".
				alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
			Next
			' An empty ParamArray leaves no WHERE clause, so the call reads every row of
			' [Identity]. Two parameters give "WHERE [fldIdentityTable] = @fldIdentityTable AND
			' [fldIdentityNumber] = @fldIdentityNumber".
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' This overload owns its connection. The Using block disposes the connection, command
			' and adapter even when Fill throws, so nothing stays open on the error path.
			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
				cmDb As New SqlClient.SqlCommand(strSQL, cnDb), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				' The connection is opened explicitly, so SqlDataAdapter.Fill leaves it open
				' afterwards instead of closing it itself.
				cnDb.Open()
				' Set before Fill, because the adapter runs the command inside Fill and the
				' timeout applies to that execution, in seconds.
				cmDb.CommandTimeout = 30
				' Each SqlParameter can sit in only one command's parameter collection at a time.
				' The same parameter objects therefore cannot be handed to another command while
				' this one still holds them.
				cmDb.Parameters.AddRange(aspParams)
				' Rows are added to the DataSet's "Identity" table, which Fill creates if it is
				' missing. Rows already in that table are not removed first.
				daDb.Fill(dsDataSet, "Identity")
				' Close runs only on success. On failure the Using block's disposal releases the
				' connection instead.
				cnDb.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			' Rethrown as-is so that a thread abort keeps its own type and is not turned into an
			' ApplicationException by the next Catch.
			Throw
		Catch ex As Exception
			' Every other failure, whether a bad parameter name, a connection error, a SQL error
			' or a timeout, arrives here. The server's message is prefixed, and the exception is
			' kept as the inner exception.
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''   Overloads FillSort method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' This works the same as the ParamArray Fill, except that an ORDER BY is added. The sort
		' text comes from the caller, while the parameters still affect only the WHERE clause.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				' The '@' check runs for every parameter before the ORDER BY is appended.
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
			Next
			' With no parameters the statement becomes "SELECT ... FROM [Identity] ORDER BY ...",
			' which is all rows, sorted.
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' strOrderBy is inserted as SQL text, not as a parameter, so it must be a valid ORDER
			' BY list such as "[fldIdentityTable] DESC". It is appended after WHERE because SQL
			' requires that order.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
				cmDb As New SqlClient.SqlCommand(strSQL, cnDb), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				cnDb.Open()
				cmDb.CommandTimeout = 30
				cmDb.Parameters.AddRange(aspParams)
				daDb.Fill(dsDataSet, "Identity")
				cnDb.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''   Overloads FillLike method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' This builds the WHERE clause like Fill, but chooses the operator per parameter from the
		' runtime type of its Value. This lets one call mix pattern matches on text columns with
		' exact matches on other columns.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' A String value uses LIKE, so % and _ in it act as wildcards. For example,
				' "Tank%" matches every fldIdentityTable that starts with "Tank", and a value
				' without wildcards matches like equality.
				If (TypeOf Param.Value Is String) Then
					' Parameter is an instance of string (or at least arives as such).
					alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
				Else
					' Any value that is not a String, such as an Integer for fldIdentityNumber or
					' DBNull.Value, uses "=".
					alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
				End If
			Next
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
				cmDb As New SqlClient.SqlCommand(strSQL, cnDb), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				cnDb.Open()
				cmDb.CommandTimeout = 30
				' The placeholders in strSQL and the parameters added here are the same objects,
				' so names and values always line up.
				cmDb.Parameters.AddRange(aspParams)
				daDb.Fill(dsDataSet, "Identity")
				cnDb.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''   Overloads FillLikeSort method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' This combines FillLike's operator choice with FillSort's ordering, and runs on a
		' connection that the method opens itself.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' The choice is made from Param.Value at the time of the call. A numeric string
				' such as "5" still gets LIKE.
				If (TypeOf Param.Value Is String) Then
					' Parameter is an instance of string (or at least arives as such).
					alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
				Else
					alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
				End If
			Next
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' The sort is appended after the operator-based WHERE clause. The string that
			' OrderByTerm returns for strOrderBy becomes the ORDER BY text.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
				cmDb As New SqlClient.SqlCommand(strSQL, cnDb), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				cnDb.Open()
				cmDb.CommandTimeout = 30
				cmDb.Parameters.AddRange(aspParams)
				daDb.Fill(dsDataSet, "Identity")
				cnDb.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''   Overloads Fill method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strfldIdentityTable">Query Key(s)</param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal strfldIdentityTable As String)

		' This reads the rows for a single fldIdentityTable key, with a fixed statement and a
		' single parameter.
		Try
			Dim strSQL As String
			' The statement is a constant, so only the key value varies between calls.
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
				cmDb As New SqlClient.SqlCommand(strSQL, cnDb), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)

				cnDb.Open()
				cmDb.CommandTimeout = 30
				' AddWithValue takes its SQL type from the .NET value, and a String is sent as
				' NVarChar. A key of Nothing is not sent as NULL, so the server reports the
				' parameter as not supplied, and that error reaches the caller wrapped.
				cmDb.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)
				' An unknown key simply adds no rows. It does not raise an error.
				daDb.Fill(dsDataSet, "Identity")
				cnDb.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)

		End Try

	End Sub	' Fill

	''' <summary>
	'''   Overloads FillSort method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy">Order By Criteria</param>
	''' <param name="strfldIdentityTable">Query Key(s)</param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, ByVal strfldIdentityTable As String)

		' This is the single-key read, sorted by the text that OrderByTerm returns.
		Try
			Dim strSQL As String
			' WHERE is placed ahead of ORDER BY in the constant part, so only the sort text is
			' added to the end.
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable ORDER BY " & OrderByTerm(strOrderBy)
			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString), _
				cmDb As New SqlClient.SqlCommand(strSQL, cnDb), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)

				cnDb.Open()
				cmDb.CommandTimeout = 30
				cmDb.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)
				daDb.Fill(dsDataSet, "Identity")
				cnDb.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)

		End Try

	End Sub	' FillSort

	''' <summary>
	'''   Overloads Fill method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlClient.SqlConnection)

		' This reads the whole table over a connection that the caller owns. The connection is
		' neither opened nor disposed here.
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Only the command and the adapter are disposed. The caller's connection outlives this
			' call.
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)

				cmDb.CommandTimeout = 30
				' If scConnection is closed, SqlDataAdapter.Fill opens it and closes it again
				' afterwards. If it is already open, it is left open.
				daDb.Fill(dsDataSet, "Identity")

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)

		End Try

	End Sub	' Fill

	''' <summary>
	'''   Overloads FillSort method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy">Order By Criteria</param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlClient.SqlConnection)

		' This is the full-table read over the caller's connection, sorted by OrderByTerm's text.
		Try
			Dim strSQL As String
			' No WHERE clause is present, so every row is returned in the requested order.
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] ORDER BY " & OrderByTerm(strOrderBy)
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)

				cmDb.CommandTimeout = 30
				daDb.Fill(dsDataSet, "Identity")

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)

		End Try

	End Sub	' FillSort

	''' <summary>
	'''   Overloads Fill method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' This is the same parameter-built WHERE clause as the first Fill, but it runs on the
		' caller's connection without opening or closing it.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				' Validation still happens before any command object exists, so a bad name never
				' touches the caller's connection.
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
			Next
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				cmDb.CommandTimeout = 30
				' The parameters are bound to a command that lives only inside this Using block.
				cmDb.Parameters.AddRange(aspParams)
				daDb.Fill(dsDataSet, "Identity")
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''   Overloads FillSort method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' This is the parameter-built WHERE clause plus sorting, on the caller's connection.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
			Next
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' The ORDER BY goes after the optional WHERE clause, so it is valid whether or not any
			' parameters were given.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				cmDb.CommandTimeout = 30
				cmDb.Parameters.AddRange(aspParams)
				daDb.Fill(dsDataSet, "Identity")
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''   Overloads FillLike method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' This is FillLike's per-parameter choice of LIKE or "=" over the caller's connection.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' String values become LIKE patterns, and every other value type uses an exact "="
				' comparison.
				If (TypeOf Param.Value Is String) Then
					' Parameter is an instance of string (or at least arives as such).
					alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
				Else
					alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
				End If
			Next
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				cmDb.CommandTimeout = 30
				cmDb.Parameters.AddRange(aspParams)
				daDb.Fill(dsDataSet, "Identity")
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''   Overloads FillLikeSort method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' This is the pattern-or-equality filter, sorted, over the caller's connection.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				If (TypeOf Param.Value Is String) Then
					' Parameter is an instance of string (or at least arives as such).
					alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
				Else
					alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
				End If
			Next
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' The sort text is added after the mixed LIKE and "=" conditions.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				cmDb.CommandTimeout = 30
				cmDb.Parameters.AddRange(aspParams)
				daDb.Fill(dsDataSet, "Identity")
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''   Overloads Fill method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strfldIdentityTable">Query Key(s)</param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlClient.SqlConnection, _
		ByVal strfldIdentityTable As String)

		' This is the single-key read over the caller's connection. The adapter opens and closes
		' that connection only if it arrives closed.
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)

				cmDb.CommandTimeout = 30
				' The key travels as a parameter value, so its text never becomes part of the
				' statement.
				cmDb.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)
				daDb.Fill(dsDataSet, "Identity")

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)

		End Try

	End Sub	' Fill

	''' <summary>
	'''   Overloads FillSort method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy">Order By Criteria</param>
	''' <param name="strfldIdentityTable">Query Key(s)</param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
		ByVal strfldIdentityTable As String)

		' This is the single-key read, sorted, over the caller's connection.
		Try
			Dim strSQL As String
			' The statement takes the same form as the self-connecting FillSort. Only where the
			' connection comes from differs.
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable ORDER BY " & OrderByTerm(strOrderBy)
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)

				cmDb.CommandTimeout = 30
				cmDb.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)
				daDb.Fill(dsDataSet, "Identity")

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)

		End Try

	End Sub	' FillSort

	''' <summary>
	'''   Overloads Fill method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <param name="stTransaction">The SqlTransaction to read from.</param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction)

		' This reads the whole table inside the caller's transaction, on the connection that the
		' transaction belongs to.
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' The transaction is given to the command because SqlClient refuses to run a command
			' without it while its connection has a pending local transaction. This also lets the
			' read see rows the transaction has not yet committed.
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)

				cmDb.CommandTimeout = 30
				' A transaction needs an open connection, so Fill finds the connection open and
				' leaves it open for the caller's later commands.
				daDb.Fill(dsDataSet, "Identity")

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)

		End Try

	End Sub	' Fill

	''' <summary>
	'''   Overloads FillSort method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy">Order By Criteria</param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <param name="stTransaction">The SqlTransaction to read from.</param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	ByVal strOrderBy As String, _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction)

		' This is the whole-table read inside the caller's transaction, sorted by OrderByTerm's
		' text.
		Try
			Dim strSQL As String
			' Only the ORDER BY text varies, and no parameters are bound.
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] ORDER BY " & OrderByTerm(strOrderBy)
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)

				cmDb.CommandTimeout = 30
				daDb.Fill(dsDataSet, "Identity")

			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)

		End Try

	End Sub	' FillSort

	''' <summary>
	'''   Overloads Fill method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <param name="stTransaction">The SqlTransaction to read from.</param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' This is the parameter-built equality filter, run inside the caller's transaction.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
			Next
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' The command is enlisted in stTransaction, and stTransaction must belong to
			' scConnection.
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				cmDb.CommandTimeout = 30
				' The parameters are added after the command is created with its transaction. The
				' order does not matter until Fill executes the command.
				cmDb.Parameters.AddRange(aspParams)
				daDb.Fill(dsDataSet, "Identity")
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	'''   Overloads FillSort method.
	''' </summary>
	''' <param name="dsDataSet"></param>
	''' <param name="strOrderBy"></param>
	''' <param name="scConnection">The SqlConnection to read from.</param>
	''' <param name="stTransaction">The SqlTransaction to read from.</param>
	''' <param name="aspParams"></param>
	''' <remarks></remarks>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' This is the parameter-built equality filter plus sorting inside the caller's
		' transaction, which is the fullest combination in this set.
		Try
			Dim strSQL As String
			Dim Param As SqlClient.SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			' Build WHERE clause.
			For Each Param In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				alWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
			Next
			If (alWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If
			' ORDER BY follows the optional WHERE clause, as in the other sorted overloads.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmDb As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction), _
				daDb As New SqlClient.SqlDataAdapter(cmDb)
				cmDb.CommandTimeout = 30
				cmDb.Parameters.AddRange(aspParams)
				' The rows read within the transaction are added to the "Identity" table, and the
				' transaction stays open for the caller to commit or roll back.
				daDb.Fill(dsDataSet, "Identity")
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

#End Region	' Fill

#End Region	' Public Methods

End Class
