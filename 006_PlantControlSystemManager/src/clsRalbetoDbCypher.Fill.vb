Partial Friend NotInheritable Class clsRalbetoDbCypher

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill
		'FillLike(dsSqlDataSet, _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' All overloads in this class read only [CyhperType] from [Cypher] into a DataSet
			' table named "Cypher". This one opens its own connection from
			' Connection.RalbetoConnectionString, so it never joins a caller's transaction. Each
			' parameter both filters and names its column: a parameter called "@X" becomes a
			' condition on [X]. With no parameters the WHERE clause is left out and every row is
			' returned.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				' The column name is taken from the parameter name, so the name must carry the '@'
				' to serve as both. This throw is inside the Try, so the catch below wraps it
				' again. Callers see this text after the "Error retrieving data" prefix, with this
				' exception as InnerException.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Only String values use LIKE. Numbers, dates and a value of Nothing or DBNull
				' fall to "=". The caller puts any % or _ wildcards into the value itself; a
				' string without them matches the whole value only.
				If TypeOf (aspParam.Value) Is String Then
					' Trim removes '@' from both ends of the name. Example: "@CyhperType" with
					' value "A%" gives "[CyhperType] LIKE @CyhperType", which matches every type
					' starting with A.
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			' Conditions are joined with AND in parameter order. Example: "@CyhperType" = "A%" and
			' "@Id" = 2 give "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] LIKE
			' @CyhperType AND [Id] = @Id". A name with no matching column fails only when the
			' command runs.
			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
					' Fifteen seconds, half the SqlCommand default of 30. A slower query fails
					' with a timeout, which is reported as an ApplicationException.
					scCommand.CommandTimeout = 15
					' These same SqlParameter objects fill the placeholders built above, so their
					' names must match. A SqlParameter can belong to only one parameter
					' collection, so pass new objects on each call rather than ones already added
					' to another command. Two parameters with the same name fail when the command
					' runs.
					scCommand.Parameters.AddRange(aspParams)

					' Fill creates the "Cypher" table on first use. Later calls into the same
					' DataSet add to the rows already there, unless that table has a primary key.
					Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

						'Execute the SELECT statement
						sdaDataAdapter.Fill(dsDataSet, "Cypher")
					End Using
				End Using

				scConnection.Close()			''The DataAdapter leaves it open
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown as is, so its type is kept. Wrapping it would hide the abort from code that
			' handles it, and the runtime raises it again at the end of the catch anyway.
			Throw

		Catch ex As System.Exception

			' Every failure, including the '@' check and the ORDER BY check, leaves as one
			' ApplicationException. The message names Fill whichever overload ran; InnerException
			' keeps the original error and stack.
			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill 
		'FillLikeSort(dsSqlDataSet, "ColumnName", _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' Same filtering as FillLike above, with a sort added. ORDER BY must follow the WHERE
			' clause, so it is appended only after the conditions are joined.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf (aspParam.Value) Is String Then
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			' The sort is spliced into the SQL text rather than passed as a parameter, because SQL
			' Server takes no parameters for column names. SafeCypherOrderBy limits the characters
			' it may hold.
			strSqlSelect &= " ORDER BY " & SafeCypherOrderBy(strOrderBy)

			Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

						'Execute the SELECT statement
						sdaDataAdapter.Fill(dsDataSet, "Cypher")
					End Using
				End Using

				scConnection.Close()			''The DataAdapter leaves it open
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="strCyhperType">VARCHAR(255) search parameter.</param>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal strCyhperType As String)

		' Exact match on [CyhperType] only, through a new connection. No rows come back when
		' nothing matches, and the DataSet is left as it was apart from the table being created.
		Try
			Dim strSqlSelect As String		   'Holds the SELECT command string

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

			Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 15
					' AddWithValue infers the type from the .NET String, so the value is sent as
					' NVARCHAR. "=" ignores trailing spaces, so "X" also matches "X  ". A value of
					' Nothing is not sent as NULL: SqlClient reports the parameter as not
					' supplied, and the call fails.
					scCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)

					Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

						'Execute the SELECT statement
						sdaDataAdapter.Fill(dsDataSet, "Cypher")
					End Using
				End Using

				scConnection.Close()			''The DataAdapter leaves it open
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="strCyhperType">VARCHAR(255) search parameter.</param>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal strCyhperType As String)

		' The sort is checked while the SQL text is built, before any connection opens, so a
		' rejected clause never reaches the server.
		Try
			Dim strSqlSelect As String		   'Holds the SELECT command string

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType ORDER BY " & SafeCypherOrderBy(strOrderBy)

			Using scConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)

					Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

						'Execute the SELECT statement
						sdaDataAdapter.Fill(dsDataSet, "Cypher")
					End Using
				End Using

				scConnection.Close()			''The DataAdapter leaves it open
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection)

		' Uses the caller's connection and never closes or disposes it. Fill opens a closed
		' connection and closes it again afterwards; an open one is left open. If the connection
		' has a pending transaction, use the overload that takes it, because SqlClient refuses a
		' command without its Transaction set on such a connection.
		Try
			Dim strSqlSelect As String		   'Holds the SELECT command string

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection)

		' Same as the overload above with a fixed sort. The caller keeps ownership of the
		' connection and its open or closed state.
		Try
			Dim strSqlSelect As String		   'Holds the SELECT command string

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher] ORDER BY " & SafeCypherOrderBy(strOrderBy)

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill
		'Fill(dsSqlDataSet, scConnection, _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' Unlike FillLike, every parameter here uses "=", strings too, so % and _ in a value
			' have no wildcard meaning. No parameters returns every row. The caller owns the
			' connection, as in the overloads above.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Example: "@CyhperType" = "A%" gives "[CyhperType] = @CyhperType" and matches
				' only the literal text "A%".
				lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill
		'FillSort(dsSqlDataSet, "ColumnName", scConnection, _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' Exact-match filtering as in the overload above, then sorted. The ORDER BY is added
			' after the WHERE clause.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			strSqlSelect &= " ORDER BY " & SafeCypherOrderBy(strOrderBy)

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill
		'FillLike(dsSqlDataSet, scConnection, _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' LIKE for string values, as in the first FillLike, but on the caller's connection,
			' which is neither closed nor disposed here.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf (aspParam.Value) Is String Then
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill
		'FillLikeSort(dsSqlDataSet, "ColumnName", scConnection, _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' LIKE filtering on the caller's connection, with the sort appended last so it follows
			' the WHERE clause.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf (aspParam.Value) Is String Then
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			strSqlSelect &= " ORDER BY " & SafeCypherOrderBy(strOrderBy)

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="strCyhperType">VARCHAR(255) search parameter.</param>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strCyhperType As String)

		' Exact match on [CyhperType] on the caller's connection. The value rules are the same as
		' in the new-connection overload.
		Try
			Dim strSqlSelect As String		   'Holds the SELECT command string

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 15
				' Sent as NVARCHAR with "=" semantics; a value of Nothing fails as not supplied.
				scCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="strCyhperType">VARCHAR(255) search parameter.</param>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strCyhperType As String)

		' Exact match with a sort, on the caller's connection. The sort is checked before the
		' command is created.
		Try
			Dim strSqlSelect As String		   'Holds the SELECT command string

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType ORDER BY " & SafeCypherOrderBy(strOrderBy)

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="stTransaction">SqlTransaction.</param>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)

		' The command is enlisted in the caller's transaction, so it sees rows that transaction
		' has written but not yet committed. The connection must be the one the transaction
		' belongs to. Neither is committed, closed or disposed here.
		Try
			Dim strSqlSelect As String		   'Holds the SELECT command string

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			' Passing the transaction is required when the connection has one pending; the
			' overloads without it cannot run on such a connection.
			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="stTransaction">SqlTransaction.</param>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)

		' Whole table, sorted, inside the caller's transaction. The transaction and connection
		' stay with the caller.
		Try
			Dim strSqlSelect As String		   'Holds the SELECT command string

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher] ORDER BY " & SafeCypherOrderBy(strOrderBy)

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="stTransaction">SqlTransaction.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill
		'Fill(dsSqlDataSet, scConnection, stTransaction, _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' Exact-match filtering, with strings too, inside the caller's transaction. Parameter
			' objects must be new for each call, as noted for the first FillLike.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="stTransaction">SqlTransaction.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill
		'FillSort(dsSqlDataSet, "ColumnName", scConnection, stTransaction, _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' Exact-match filtering and sorting inside the caller's transaction. The ORDER BY goes
			' after the WHERE clause.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			strSqlSelect &= " ORDER BY " & SafeCypherOrderBy(strOrderBy)

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="stTransaction">SqlTransaction.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill
		'FillLike(dsSqlDataSet, scConnection, stTransaction, _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' LIKE for string values and "=" for the rest, inside the caller's transaction.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf (aspParam.Value) Is String Then
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fill the DataSet by SELECT command.
	''' </summary>
	''' <param name="dsDataSet">DataSet.</param>
	''' <param name="scConnection">SqlConnection.</param>
	''' <param name="stTransaction">SqlTransaction.</param>
	''' <param name="aspParams">WHERE clause search parameters.</param>
	''' <exception cref="System.ApplicationException">Thrown if parameter name missing leading '@'.</exception>
	''' <exception cref="System.Threading.ThreadAbortException">Ignore Exception</exception>
	''' <exception cref="System.ApplicationException">Thrown by any other error.</exception>
	''' <remarks></remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		'Example call for clsRalbetoDbCypher Fill
		'FillLikeSort(dsSqlDataSet, "ColumnName", scConnection, stTransaction, _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName", ColumnValue)), _
		'(New System.Data.SqlClient.SqlParameter("@ColumnName2", ColumnValue)))

		Try
			' LIKE filtering and sorting inside the caller's transaction. The sort string is
			' checked after the conditions are built, but before the command exists.
			Dim strSqlSelect As String		   'Holds the SELECT command string
			Dim aspParam As System.Data.SqlClient.SqlParameter	 'Holds the SqlParameter object
			Dim lsWhere As New System.Collections.Generic.List(Of String)

			'Create the SELECT command
			strSqlSelect = "SELECT [CyhperType] FROM [Cypher]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf (aspParam.Value) Is String Then
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lsWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lsWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lsWhere.ToArray(), " AND ")
			End If

			strSqlSelect &= " ORDER BY " & SafeCypherOrderBy(strOrderBy)

			Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSqlSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)

					'Execute the SELECT statement
					sdaDataAdapter.Fill(dsDataSet, "Cypher")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception

			Throw New System.ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Checks that an ORDER BY clause holds only column names, brackets, dots, commas and spaces.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause.</param>
	''' <exception cref="System.ApplicationException">Thrown if the clause holds any other character.</exception>
	Private Shared Function SafeCypherOrderBy(ByVal strOrderBy As String) As String
		' Null, empty or blank text gives a term that leaves the rows unsorted.
		If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
		' Each comma-separated item is a column name, plain or in brackets, optionally dotted,
		' followed by an optional ASC or DESC. Example: "[CyhperType] DESC, Id" passes, but
		' "LEN(CyhperType)" fails on the parentheses. Quotes, semicolons and hyphens also fail, so
		' the text cannot end the statement or open a string or comment.
		If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			' Raised inside the callers' Try blocks, so it reaches them wrapped in their
			' ApplicationException, with this one as InnerException.
			Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
		Return strOrderBy
	End Function


End Class
