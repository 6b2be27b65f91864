' Loads rows of the PosSaleNotesTemplates table, with its ID and text columns, into a caller's
' DataSet under the table name PosSaleNotesTemplates. The many overloads differ only in how the
' query is filtered, sorted and connected. Filtered overloads either bind a single template ID as
' @SaleNotesTemplateID or build a WHERE clause from caller SqlParameters, each named after a
' column with a leading '@' and joined with AND; the Like variants switch string-valued parameters
' from = to LIKE. Sort variants append the text returned by OrderByTerm. The first two groups open
' and dispose their own connection from Connection.PcsConnectionString, while the rest run on a
' caller-supplied connection, optionally inside a caller's SqlTransaction.
Partial Friend NotInheritable Class clsDbPosSaleNotesTemplates
#Region " Fill Methods "

#Region " FillSort, FillLike, FillLikeSort (only string params) "

	''' <summary>
	''' Builds an equality filter from the parameters, adds the sort and runs on a connection it
	''' opens and disposes itself. With no parameters the query returns every row, still sorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim sbSql As String
			Dim spParam As SqlClient.SqlParameter
			' Collects one condition per parameter, in the order the caller passed them, ready to
			' be joined with AND.
			Dim alParams As New List(Of String)

			' Only these two columns are selected, so the filled table holds SaleNotesTemplateID
			' and SaleNotesTemplateText and nothing else.
			sbSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			' Each parameter name doubles as the column name. Trim strips '@' from both ends, so
			' @SaleNotesTemplateText becomes [SaleNotesTemplateText] = @SaleNotesTemplateText.
			' Names are not checked against the table, so an unknown column only fails when SQL
			' Server runs the statement.
			For Each spParam In aspParams
				' A name without the leading '@' throws before any connection is opened. That
				' exception is caught below and rewrapped with the retrieval-error text, so
				' callers find this message in the inner exception.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' Leaving out WHERE when the list is empty keeps the statement valid for a call with
			' no parameters. With @SaleNotesTemplateID and @SaleNotesTemplateText the result is
			' WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID AND [SaleNotesTemplateText] =
			' @SaleNotesTemplateText.
			If alParams.Count > 0 Then
				sbSql &= " WHERE " & Join(alParams.ToArray, " AND ")
			End If

			' strOrderBy is appended verbatim, so it must be a complete ORDER BY list such as
			' "[SaleNotesTemplateText] DESC".
			sbSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The connection lives only for this call. The nested Using blocks dispose the
			' adapter, command and connection even when Fill throws.
			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()

				Using cmdDb As New SqlClient.SqlCommand(sbSql, cnDb)

					' The timeout is in seconds. A slower query raises a SqlException, which is
					' then wrapped by the catch below.
					cmdDb.CommandTimeout = 30
					' The caller's own parameter objects are attached to this command, so the
					' names written into the WHERE clause get their values. A parameter that is
					' still held by another command's collection is rejected here.
					cmdDb.Parameters.AddRange(aspParams)

					Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
						' Fill adds rows to the DataSet table named PosSaleNotesTemplates and
						' creates that table on first use. It does not empty the table first, so
						' repeated calls add to what is already there.
						adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
					End Using
				End Using

				cnDb.Close()
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			' ThreadAbortException is caught first, so it passes through unwrapped. Keeping
			' excError as InnerException preserves the original SqlException or validation message
			' and its stack trace. The outer text names Fill whichever overload failed.
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Uses the same query shape as the FillSort above, but without a sort, and each condition's
	''' operator depends on the runtime type of the parameter's Value.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim sbSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alParams As New List(Of String)

			sbSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String values are compared with LIKE, and the caller supplies any wildcards. A
				' value of "%cash%" for @SaleNotesTemplateText gives [SaleNotesTemplateText] LIKE
				' @SaleNotesTemplateText and matches any text containing cash. Without wildcards
				' LIKE acts like equality, except for characters such as _ and [ that LIKE treats
				' as patterns.
				If TypeOf spParam.Value Is String Then
					alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Integers, DBNull and every other non-string value use equality. A DBNull
					' value yields = NULL, which matches no rows under SQL Server's default ANSI
					' null handling.
					alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If alParams.Count > 0 Then
				sbSql &= " WHERE " & Join(alParams.ToArray, " AND ")
			End If

			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()

				Using cmdDb As New SqlClient.SqlCommand(sbSql, cnDb)

					cmdDb.CommandTimeout = 30
					cmdDb.Parameters.AddRange(aspParams)

					Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
						adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
					End Using
				End Using

				cnDb.Close()
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Combines the LIKE-or-equality filter of FillLike with the ORDER BY of FillSort, and runs on
	''' its own connection.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim sbSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alParams As New List(Of String)

			sbSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If alParams.Count > 0 Then
				sbSql &= " WHERE " & Join(alParams.ToArray, " AND ")
			End If

			' The sort must follow the WHERE clause, since SQL accepts no other order. If
			' OrderByTerm's result is not a valid ORDER BY list, the query fails at execution and
			' is reported through the wrapper below.
			sbSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()

				Using cmdDb As New SqlClient.SqlCommand(sbSql, cnDb)

					cmdDb.CommandTimeout = 30
					cmdDb.Parameters.AddRange(aspParams)

					Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
						adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
					End Using
				End Using

				cnDb.Close()
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

#End Region

#Region " Fill: Table Keys (provided connectionstring) "

	''' <summary>
	''' Looks up by the key column alone. With an ID of 5, only rows whose SaleNotesTemplateID is 5
	''' are added. An ID that does not exist adds no rows and raises no error.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intSaleNotesTemplateID As Integer)
		Try
			Dim strSql As String

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()

				Using cmdDb As New SqlClient.SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 30
					' AddWithValue infers SqlDbType.Int from the Integer argument, so the ID
					' travels as a typed parameter and is never part of the SQL text.
					cmdDb.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

					Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
						adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
					End Using
				End Using

				' Closing here returns the connection to the pool before the Using ends. On the
				' exception path, disposal closes it instead.
				cnDb.Close()
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Keeps the ID bound as a parameter while the ORDER BY text is concatenated into the
	''' statement. The sort only affects the result when several rows share the ID.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intSaleNotesTemplateID As Integer)
		Try
			Dim strSql As String

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID ORDER BY " & OrderByTerm(strOrderBy)

			Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()

				Using cmdDb As New SqlClient.SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 30
					cmdDb.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

					Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
						adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
					End Using
				End Using

				cnDb.Close()
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

#End Region

#Region " Fill: no Transaction (provided connection) "

	''' <summary>
	''' Reads every row on the caller's connection without opening, closing or disposing it. Only
	''' the command and adapter are disposed here.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
		Try
			Dim strSql As String

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)

				cmdDb.CommandTimeout = 30

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					' If scConnection is closed, the adapter opens it for this read and closes it
					' again afterwards. An open connection is left open, so the caller keeps
					' control of its lifetime.
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Returns all rows unfiltered, read on the caller's connection and ordered by the OrderByTerm
	''' result.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		Try
			Dim strSql As String

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)

				cmdDb.CommandTimeout = 30

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Applies an equality-only parameter filter on a caller's connection. The command is created
	''' without a transaction, so SqlClient refuses to run it while scConnection has a pending local
	''' transaction; the SqlTransaction overloads further down cover that case.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alParams As New List(Of String)

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If alParams.Count > 0 Then
				strSql &= " WHERE " & Join(alParams.ToArray, " AND ")
			End If

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Builds its filter exactly like the connection-string FillSort, with a sort appended, but
	''' runs the SQL on scConnection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alParams As New List(Of String)

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If alParams.Count > 0 Then
				strSql &= " WHERE " & Join(alParams.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Caller-connection form of FillLike. The type test runs for each parameter separately, so one
	''' call can mix LIKE on the text column with equality on the ID.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alParams As New List(Of String)

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If alParams.Count > 0 Then
				strSql &= " WHERE " & Join(alParams.ToArray, " AND ")
			End If

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Combines the LIKE-or-equality filter with the sort on the caller's connection. Its lifetime
	''' is handled as in the other provided-connection overloads.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alParams As New List(Of String)

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If alParams.Count > 0 Then
				strSql &= " WHERE " & Join(alParams.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intSaleNotesTemplateID As Integer)
		Try
			Dim strSql As String

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Sorted key lookup on the caller's connection, following the same SQL as the
	''' connection-string FillSort for an ID.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intSaleNotesTemplateID As Integer)
		Try
			Dim strSql As String

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

#End Region

#Region " Fill: with Transaction (provided connection) "

	''' <summary>
	''' The transaction overloads pass stTransaction to every command. SqlClient requires this when
	''' the connection has a pending local transaction, and the read then sees that transaction's
	''' own uncommitted changes.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSql As String

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			' stTransaction must belong to scConnection, because a transaction from another
			' connection makes execution fail. That failure arrives wrapped like any other error.
			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

				cmdDb.CommandTimeout = 30

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Unfiltered read inside the caller's transaction, sorted by the OrderByTerm result.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSql As String

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

				cmdDb.CommandTimeout = 30

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Applies an equality filter inside the caller's transaction. Unlike the Like variants, string
	''' values here must match the column exactly.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alParams As New List(Of String)

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If alParams.Count > 0 Then
				strSql &= " WHERE " & Join(alParams.ToArray, " AND ")
			End If

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Most general equality overload, combining the parameter filter, the sort, the caller's
	''' connection and the transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alParams As New List(Of String)

			strSql = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If alParams.Count > 0 Then
				strSql &= " WHERE " & Join(alParams.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adDb As New SqlClient.SqlDataAdapter(cmdDb)
					adDb.Fill(dsDataSet, "PosSaleNotesTemplates")
				End Using
			End Using

		Catch expThreadAbort As Threading.ThreadAbortException
			' System generated error when the state is saving, entering another state or Application.Exit is called so no logging is needed.
			Throw
		Catch excError As Exception
			' This method never commits or rolls back stTransaction. After the wrapped exception,
			' the caller decides what happens to the transaction.
			Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & excError.Message, excError)
		End Try
	End Sub

#End Region

#End Region

End Class
