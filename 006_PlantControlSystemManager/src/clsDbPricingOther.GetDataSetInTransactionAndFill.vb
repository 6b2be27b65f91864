' Reads rows of the PricingOther table (code, description, active flag and specie code) either
' into a new clsDsPricingOther or into a DataSet the caller supplies. Every method builds one
' SELECT text, may append a WHERE clause made from the names of the caller's SqlParameter objects
' and an ORDER BY made from caller text, and then runs it through a SqlDataAdapter. Methods that
' take a SqlConnection run on the caller's connection, and where offered its transaction. The Fill
' and FillSort overloads without one open and close their own connection from
' Connection.PcsConnectionString. Parameter names and sort text are checked against
' astrPricingOtherFields by CheckPricingOtherParams and CheckPricingOtherOrderBy before they are
' spliced into SQL, and any failure other than ThreadAbortException is rethrown as
' ApplicationException with the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricingOther

#Region " Other Data-retrieval Methods (Pricing Uses) "

	''' <summary>
	''' Gets a PricingOther DataSet: uses search criteria supplied by user, returns results ordered by PK
	''' </summary>
	''' <param name="scConnection">Connection to use</param>
	''' <param name="stTransaction">The Sql Transaction to be used. Can be Nothing</param>
	''' <returns>PricingOther DataSet</returns>
	Friend Shared Overloads Function GetDataSetLike( _
	ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, _
	ByVal ParamArray aspParams() As SqlParameter _
	) As clsDsPricingOther


		Try

			' Validation runs before any SQL text exists, so an unknown column name stops the call
			' before the database is touched. Because it sits inside the Try, its
			' ApplicationException reaches the general Catch and is wrapped a second time, so
			' callers find the real reason in InnerException.
			CheckPricingOtherParams(aspParams)

			Dim strSql As String

			Dim asWhereValues As New List(Of String)
			Dim pParam As SqlParameter

			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If

				' Choosing the operator by value type lets text filters carry wildcards while
				' other types compare exactly. For example, @fldPricingOtherDescription = "Cut%"
				' yields "[fldPricingOtherDescription] LIKE @fldPricingOtherDescription", and
				' @fldPricingOtherActive = True yields "[fldPricingOtherActive] =
				' @fldPricingOtherActive". A DBNull value is not a String, so it takes the "="
				' branch, which matches no row under SQL null comparison.
				If TypeOf pParam.Value Is String Then
					' Trim removes the '@' to get the bracketed column name, and the full
					' parameter name stays as the placeholder. The value is therefore sent as a
					' parameter and never becomes part of the SQL text.
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
				End If
			Next

			' With no parameters no WHERE is added and the whole table is returned. With two
			' parameters the joined text reads " WHERE [a] LIKE @a AND [b] = @b", so every
			' condition must hold.
			If asWhereValues.Count > 0 Then
				strSql &= " WHERE " & Join(asWhereValues.ToArray(), " AND ")
			End If

			' The caller owns the connection and transaction and this method neither opens nor
			' closes them. If the connection has a pending transaction, that same transaction must
			' be passed here or the command will not execute.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

				' Thirty seconds is the same limit used by every query in this class.
				cmdToExecute.CommandTimeout = 30
				' AddRange adds the caller's own SqlParameter objects to this command, and a
				' SqlParameter can belong to only one collection at a time.
				cmdToExecute.Parameters.AddRange(aspParams)

				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					' A new typed DataSet is created on each call and assigned to the function
					' name, which makes it the return value. When no row matches it comes back
					' empty, not Nothing. If Fill throws, the Catch rethrows, so a partly filled
					' set is never returned.
					GetDataSetLike = New clsDsPricingOther
					' Rows are loaded into the table named "PricingOther" of the typed DataSet,
					' which the SELECT's column names are meant to match.
					adpToFill.Fill(GetDataSetLike, "PricingOther")
				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' Lets a thread abort pass through unchanged instead of being rewrapped by the general
			' Catch below.
			Throw
		Catch exError As Exception
			' Wraps both database errors and the validation errors thrown above. The original
			' message is appended to the text and the original exception is kept as
			' InnerException.
			Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Gets a PricingOther DataSet: uses search criteria supplied by user, returns results ordered by specified field
	''' </summary>
	''' <param name="strOrderBy">Field by which results should be ordered</param>
	''' <param name="scConnection">Connection to use</param>
	''' <param name="stTransaction">The Sql Transaction to be used. Can be Nothing</param>
	''' <returns>PricingOther DataSet</returns>
	Friend Shared Overloads Function GetDataSetLikeSort( _
	ByVal strOrderBy As String, _
	ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, _
	ByVal ParamArray aspParams() As SqlParameter _
	) As clsDsPricingOther


		Try

			' The sort text is checked first because it is appended verbatim at the end of the
			' SQL. If both inputs are bad, the sort error is the one reported.
			CheckPricingOtherOrderBy(strOrderBy)
			CheckPricingOtherParams(aspParams)

			Dim strSql As String

			Dim asWhereValues As New List(Of String)
			Dim pParam As SqlParameter

			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If

				If TypeOf pParam.Value Is String Then
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
				End If
			Next

			If asWhereValues.Count > 0 Then
				strSql &= " WHERE " & Join(asWhereValues.ToArray(), " AND ")
			End If

			' ORDER BY must come after any WHERE clause. Accepted text such as "fldSpecieCode
			' DESC, [fldPricingOtherCode]" goes in unchanged, so the check above is the only guard
			' on what is concatenated here.
			strSql &= " ORDER BY " & strOrderBy

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)

				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					GetDataSetLikeSort = New clsDsPricingOther
					adpToFill.Fill(GetDataSetLikeSort, "PricingOther")
				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Gets a PricingOther DataSet
	''' </summary>
	''' <param name="scConnection">Connection to use</param>
	''' <param name="stTransaction">The Sql Transaction to be used. Can be Nothing</param>
	''' <param name="strfldPricingOtherCode">fldPricingOtherCode: Primary key</param>
	''' <returns>PricingOther DataSet</returns>
	Friend Shared Overloads Function GetDataSet( _
	ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, _
	ByVal strfldPricingOtherCode As String _
	) As clsDsPricingOther


		Try

			Dim strSql As String

			' A single fixed placeholder means no caller text reaches the SQL. Only the value
			' bound below changes between calls.
			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

				cmdToExecute.CommandTimeout = 30

				' AddWithValue infers the SQL type from the String argument, and the code is
				' compared with "=", so there is no wildcard matching here.
				cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					' Returns zero rows when no code matches, and otherwise the rows whose code
					' equals the argument.
					GetDataSet = New clsDsPricingOther
					adpToFill.Fill(GetDataSet, "PricingOther")
				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Gets a PricingOter DataSet - Only 1 record: Useful when dealing with 1 line at a time
	''' </summary>
	''' <param name="scConnection">Connection to use</param>
	''' <param name="stTransaction">The Sql Transaction to be used. Can be Nothing</param>
	''' <param name="strfldPricingOtherCode">fldPricingOtherCode: Primary key</param>
	''' <returns>PricingOther DataSet</returns>
	Friend Shared Overloads Function GetRecord( _
	ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, _
	ByVal strfldPricingOtherCode As String _
	) As clsDsPricingOther


		Try

			Dim strSql As String

			' Issues the same query as GetDataSet and differs only in the error message prefix, so
			' both give the same rows for the same code.
			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

				cmdToExecute.CommandTimeout = 30

				cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)


				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					GetRecord = New clsDsPricingOther
					adpToFill.Fill(GetRecord, "PricingOther")
				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.GetRecord: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Function


	''' <summary>
	''' Returns the 1 record specified by the supplied primary key
	''' </summary>
	''' <param name="scConnection">Connection to use</param>
	''' <param name="stTransaction">The Sql Transaction to be used. Can be Nothing</param>
	''' <param name="aspParams">Primary key search data</param>
	''' <returns>PricingOther DataSet</returns>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther


		Try

			' The same name whitelist applies here even though every condition uses equality.
			CheckPricingOtherParams(aspParams)

			Dim strSql As String

			Dim asWhereValues As New List(Of String)
			Dim pParam As SqlParameter

			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Unlike GetRecordLike, every parameter uses "=" whatever its type. A String such
				' as "AB%" is therefore matched literally and not treated as a pattern.
				asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next

			' An empty parameter list adds no WHERE, so this "record" lookup then returns every
			' row of the table.
			If asWhereValues.Count > 0 Then
				strSql &= " WHERE " & Join(asWhereValues.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)

				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					GetRecord = New clsDsPricingOther
					adpToFill.Fill(GetRecord, "PricingOther")
				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.GetRecord: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Function


	''' <summary>
	''' Returns the records matching the supplied search data, using LIKE for text values
	''' </summary>
	''' <param name="scConnection">Connection to use</param>
	''' <param name="stTransaction">The Sql Transaction to be used. Can be Nothing</param>
	''' <param name="aspParams">Search data</param>
	''' <returns>PricingOther DataSet</returns>
	Friend Shared Overloads Function GetRecordLike( _
	ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, _
	ByVal ParamArray aspParams() As SqlParameter _
	) As clsDsPricingOther


		Try

			' Same validation as the other parameter-driven methods. The body that follows matches
			' GetDataSetLike except for the error prefix.
			CheckPricingOtherParams(aspParams)

			Dim strSql As String

			Dim asWhereValues As New List(Of String)
			Dim pParam As SqlParameter

			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If

				' String values use LIKE and other types use "="; see the example traced in
				' GetDataSetLike.
				If TypeOf pParam.Value Is String Then
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
				End If
			Next

			If asWhereValues.Count > 0 Then
				strSql &= " WHERE " & Join(asWhereValues.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)

				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					GetRecordLike = New clsDsPricingOther
					adpToFill.Fill(GetRecordLike, "PricingOther")
				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.GetRecord: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Complete Table DataSet
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <remarks>Use FillDataSet to specify the DataSet's connection and transaction</remarks>
	Friend Shared Sub Fill( _
		ByVal dsDataSet As DataSet _
	)

		Try

			Dim strSql As String


			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			' Opens a private connection from Connection.PcsConnectionString. The Using disposes
			' it even when Fill throws, so no connection is left open on error.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				' No transaction is given, so the read runs outside any transaction a caller may
				' hold on another connection.
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 30

					Using adpToFill As New SqlDataAdapter(cmdToExecute)
						' Rows are added to the caller's DataSet in a table named "PricingOther",
						' which the adapter creates if it is missing. Calling again without
						' clearing either appends rows or merges them by the table's primary key,
						' if one is defined.
						adpToFill.Fill(dsDataSet, "PricingOther")
					End Using

				End Using

				' Closes explicitly on the success path; on failure the Using disposal closes it
				' instead.
				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Complete Table DataSet
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <param name="strOrderBy">Field by which results will be ordered</param>
	''' <remarks>Use FillDataSet to specify the DataSet's connection and transaction</remarks>
	Friend Shared Sub FillSort( _
		ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String _
	)

		Try

			CheckPricingOtherOrderBy(strOrderBy)

			Dim strSql As String


			' With no WHERE, the whole table is loaded in the requested order.
			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 30

					Using adpToFill As New SqlDataAdapter(cmdToExecute)
						adpToFill.Fill(dsDataSet, "PricingOther")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Returns requested fields, filtered by the supplied values
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <param name="aspParams">Field/Value pairs by which table will be filtered</param>
	''' <remarks>Specify one or more parameters to filter the result set</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try

			' Rejects any parameter whose name, after '@', is not one of the four table columns.
			CheckPricingOtherParams(aspParams)

			Dim strSql As String
			Dim pParam As SqlParameter

			Dim asWhereValues As New List(Of String)

			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Equality only, so text values are matched exactly; FillLike is the variant that
				' uses LIKE for strings.
				asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next

			If asWhereValues.Count > 0 Then
				strSql &= " WHERE " & Join(asWhereValues.ToArray(), " AND ")
			End If

			' Same private connection lifecycle as the parameterless Fill. The parameters are
			' attached to this command only.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)

					Using adpToFill As New SqlDataAdapter(cmdToExecute)
						adpToFill.Fill(dsDataSet, "PricingOther")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub


	''' <summary>
	''' Returns requested fields, filtered by the supplied values
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <param name="strOrderBy">Field by which results will be ordered</param>
	''' <param name="aspParams">Field/Value pairs by which table will be filtered</param>
	''' <remarks>Specify one or more parameters to filter the result set</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try

			' Both the sort text and the parameter names are checked before any SQL is built.
			CheckPricingOtherOrderBy(strOrderBy)
			CheckPricingOtherParams(aspParams)

			Dim strSql As String
			Dim pParam As SqlParameter

			Dim asWhereValues As New List(Of String)

			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next

			If asWhereValues.Count > 0 Then
				strSql &= " WHERE " & Join(asWhereValues.ToArray(), " AND ")
			End If

			' Appended after the WHERE clause, so both filtering and sorting apply in one query.
			strSql &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)

					Using adpToFill As New SqlDataAdapter(cmdToExecute)
						adpToFill.Fill(dsDataSet, "PricingOther")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Returns requested fields, filtered by the supplied values using LIKE for text values
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <param name="aspParams">Field/Value pairs by which table will be filtered</param>
	''' <remarks>Specify one or more parameters to filter the result set</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try

			' Validation here makes the name splicing below safe to build from parameter names.
			CheckPricingOtherParams(aspParams)

			Dim strSql As String
			Dim pParam As SqlParameter

			Dim asWhereValues As New List(Of String)

			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If

				' String parameters become LIKE conditions and others become "="; the wildcard
				' example in GetDataSetLike applies here too.
				If TypeOf pParam.Value Is String Then
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
				End If
			Next

			' Without parameters this fills the whole table, just as the parameterless Fill does.
			If asWhereValues.Count > 0 Then
				strSql &= " WHERE " & Join(asWhereValues.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)

					Using adpToFill As New SqlDataAdapter(cmdToExecute)
						adpToFill.Fill(dsDataSet, "PricingOther")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub


	''' <summary>
	''' Returns requested fields, filtered by the supplied values using LIKE for text values
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <param name="strOrderBy">Field by which results will be ordered</param>
	''' <param name="aspParams">Field/Value pairs by which table will be filtered</param>
	''' <remarks>Specify one or more parameters to filter the result set</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try

			' The sort text is validated first, then the parameter names, and only then is any SQL
			' built.
			CheckPricingOtherOrderBy(strOrderBy)
			CheckPricingOtherParams(aspParams)

			Dim strSql As String
			Dim pParam As SqlParameter

			Dim asWhereValues As New List(Of String)

			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If

				' Same LIKE-or-equals choice as FillLike, followed by ordering.
				If TypeOf pParam.Value Is String Then
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
					asWhereValues.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
				End If
			Next

			If asWhereValues.Count > 0 Then
				strSql &= " WHERE " & Join(asWhereValues.ToArray(), " AND ")
			End If

			' The ORDER BY follows the WHERE clause and holds only text accepted by
			' CheckPricingOtherOrderBy.
			strSql &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)

					Using adpToFill As New SqlDataAdapter(cmdToExecute)
						adpToFill.Fill(dsDataSet, "PricingOther")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Returns requested fields, filtered by the primary key
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <param name="strfldPricingOtherCode">fldPricingOtherCode: Primary key</param>
	Friend Shared Sub Fill( _
		ByVal dsDataSet As DataSet, _
		ByVal strfldPricingOtherCode As String _
	)

		Try

			Dim strSql As String


			' Lookup by code on a private connection; no validation is needed because the value is
			' bound as a parameter.
			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 30
					' The code is bound as a value, so any characters in it are compared as data
					' and not parsed as SQL.
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

					Using adpToFill As New SqlDataAdapter(cmdToExecute)
						adpToFill.Fill(dsDataSet, "PricingOther")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Returns requested fields, filtered by the primary key
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <param name="strOrderBy">Field by which results will be ordered</param>
	''' <param name="strfldPricingOtherCode">fldPricingOtherCode: Primary key</param>
	Friend Shared Sub FillSort( _
		ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal strfldPricingOtherCode As String _
	)

		Try

			' Validated because only the sort text, not the code, is concatenated into the
			' statement below.
			CheckPricingOtherOrderBy(strOrderBy)

			Dim strSql As String


			' Ordering applies only among the rows that share the requested code.
			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode ORDER BY " & strOrderBy

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

					Using adpToFill As New SqlDataAdapter(cmdToExecute)
						adpToFill.Fill(dsDataSet, "PricingOther")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Complete Table DataSet
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <param name="scConnection">Connection to use</param>
	''' <remarks>Use this method to fill a DataSet on an existing connection</remarks>
	Friend Shared Sub Fill( _
		ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection _
	)

		Try

			Dim strSql As String


			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

			' The command gets the caller's connection but no transaction, so a connection with a
			' pending transaction cannot run it. SqlDataAdapter opens a closed connection for the
			' fill and closes it again, while an open one is left open.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

				cmdToExecute.CommandTimeout = 30

				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					' Adds rows to the caller's DataSet in the "PricingOther" table without
					' clearing what is already there.
					adpToFill.Fill(dsDataSet, "PricingOther")
				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Complete Table DataSet
	''' </summary>
	''' <param name="dsDataSet">Existing DataSet to fill</param>
	''' <param name="strOrderBy">Field by which results will be ordered</param>
	''' <param name="scConnection">Connection to use</param>
	''' <remarks>Use this method to fill a DataSet on an existing connection</remarks>
	Friend Shared Sub FillSort( _
		ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection _
	)

		Try

			' Checked because the text below is concatenated directly into SQL sent over the
			' caller's connection.
			CheckPricingOtherOrderBy(strOrderBy)

			Dim strSql As String


			' The whole table is read in the requested order on the supplied connection, with no
			' transaction attached.
			strSql = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] ORDER BY " & strOrderBy

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

				cmdToExecute.CommandTimeout = 30

				Using adpToFill As New SqlDataAdapter(cmdToExecute)
					adpToFill.Fill(dsDataSet, "PricingOther")
				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Whitelist of the four column names that the SELECTs return. Parameter names and sort fields
	''' must be one of these. A column added to the SELECTs can be filtered or sorted on only after
	''' it is added here as well.
	''' </summary>
	Private Shared ReadOnly astrPricingOtherFields() As String = {"fldPricingOtherCode", "fldPricingOtherDescription", "fldPricingOtherActive", "fldSpecieCode"}

	''' <summary>
	''' Compares ordinally and ignores case, so "FLDSPECIECODE" is accepted. The name is never
	''' rewritten, so the caller's casing is what reaches the SQL. The scan is linear over the four
	''' entries.
	''' </summary>
	Private Shared Function IsPricingOtherField(ByVal strField As String) As Boolean
		For Each strKnown As String In astrPricingOtherFields
			If String.Equals(strKnown, strField, StringComparison.OrdinalIgnoreCase) Then
				Return True
			End If
		Next
		Return False
	End Function

	''' <summary>
	''' An empty parameter array passes, which is why the callers then return the whole table. A
	''' Nothing element fails at its ParameterName access, and the caller wraps that error.
	''' </summary>
	Private Shared Sub CheckPricingOtherParams(ByVal aspParams() As SqlParameter)
		For Each pParam As SqlParameter In aspParams
			If Not pParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
			End If
			' Substring(1) drops exactly one leading character, so "@@fldSpecieCode" becomes
			' "@fldSpecieCode" and is rejected. Only a single-'@' name of a known column gets
			' through.
			If Not IsPricingOtherField(pParam.ParameterName.Substring(1)) Then
				Throw New ApplicationException("Parameter name does not match a field of table ""PricingOther"". Parameter: " & pParam.ParameterName)
			End If
		Next
	End Sub

	''' <summary>
	''' Accepts a comma-separated list in which each item is one field, optionally in brackets,
	''' optionally followed by ASC or DESC. Anything else throws, because the text is later appended
	''' to SQL unchanged.
	''' </summary>
	Private Shared Sub CheckPricingOtherOrderBy(ByVal strOrderBy As String)
		' An empty string splits into one empty item, and a trailing comma, as in
		' "fldSpecieCode,", adds one. Either yields zero parts below, so both are rejected. A
		' Nothing argument fails here and is wrapped by the caller.
		For Each strItem As String In strOrderBy.Split(","c)
			' Splits on spaces, tabs and line breaks and drops the empty pieces, so "fldSpecieCode
			' DESC" becomes exactly two parts.
			Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			' One part is a bare field and two parts add a direction. "fldSpecieCode DESC NULLS"
			' has three parts and is rejected.
			Dim blnValid As Boolean = (astrParts.Length = 1 OrElse astrParts.Length = 2)
			If blnValid Then
				Dim strField As String = astrParts(0)
				' Brackets are removed only when they appear at both ends. "[fldSpecieCode" keeps
				' its bracket and then fails the field lookup.
				If strField.StartsWith("[") AndAlso strField.EndsWith("]") Then
					strField = strField.Substring(1, strField.Length - 2)
				End If
				' The field must be one of astrPricingOtherFields, compared without regard to
				' case.
				blnValid = IsPricingOtherField(strField)
				If blnValid AndAlso astrParts.Length = 2 Then
					' The direction is also compared without regard to case, so "asc" and "Desc"
					' are accepted and any other word is rejected.
					blnValid = String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)
				End If
			End If
			If Not blnValid Then
				' The message quotes the entire sort text, not just the item that failed.
				Throw New ApplicationException("Invalid sort order for table ""PricingOther"": " & strOrderBy)
			End If
		Next
	End Sub

#End Region

End Class
