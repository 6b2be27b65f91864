' Reads rows of the PricingOtherData table (code, fat range, weight range and penalty) into typed
' DataTables, DataSets or a single typed row, over a connection the caller supplies. Each reader
' builds its SELECT text, binds the filter values as SQL parameters, and lets a SqlDataAdapter
' fill a new container that the caller then owns. Three filter styles recur: an exact match on all
' five key columns, a WHERE clause built from caller-supplied SqlParameter objects whose names
' also serve as column names, and a LIKE form of that for string values. The sorting variants pass
' the caller's sort text through CheckPricingOtherOrderBy before appending it to ORDER BY. Any
' failure other than a thread abort reaches the caller as an ApplicationException that names the
' method and keeps the original as InnerException.
Partial Friend NotInheritable  Class clsDbPricingOtherData
	#Region " Read Data Block "

		''' <summary>
		''' Returns the rows whose code, minimum and maximum fat, and minimum and maximum weight all
		''' equal the given values. When nothing matches, the result is an empty table rather than
		''' Nothing, so callers should test Rows.Count.
		''' </summary>
		Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDtPricingOtherData
			'*	Create the DataTable and fill with data
			Try
				' The WHERE clause names every key column and refers only to placeholders. Caller
				' values therefore never become part of the SQL text.
				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
					"[fldPricingOtherMinFat], " & _
					"[fldPricingOtherMaxFat], " & _
					"[fldPricingOtherMinWeight], " & _
					"[fldPricingOtherMaxWeight], " & _
					"[fldPricingOtherPenalty] " & _
					"FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

					' The timeout is in seconds. A query that runs longer raises an SqlException,
					' which the general catch below wraps like any other failure.
					cmdToExecute.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET type: String becomes
					' NVarChar, Integer becomes Int and Decimal becomes Decimal. The placeholder
					' names must match those in the WHERE text exactly.
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

					' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
					' afterwards. An already open connection is left open, so the caller may pass
					' either kind.
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' A fresh typed table is created on each call and handed to the caller. No
						' state is kept between calls.
						Dim dtDataTable As New clsDtPricingOtherData
						daAdapter.Fill(dtDataTable)
						Return dtDataTable
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				' The wrapper adds the table name and the method label to the message and keeps
				' the original exception as InnerException for diagnosis.
				Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try

		End Function

		''' <summary>
		''' Same exact-key lookup as GetDataTable, with the rows ordered by the caller's sort
		''' expression.
		''' </summary>
		Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDtPricingOtherData
			'*	Create the DataTable and fill with data
			Try
				' Only the sort text is joined into the SQL as text rather than bound as a
				' parameter, so it goes through CheckPricingOtherOrderBy first. A rejected sort
				' throws inside this Try and so reaches the caller wrapped in the
				' ApplicationException below.
				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
				"[fldPricingOtherMinFat], " & _
				"[fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], " & _
				"[fldPricingOtherMaxWeight], " & _
				"[fldPricingOtherPenalty] " & _
				"FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight ORDER BY " & CheckPricingOtherOrderBy(strOrderBy)
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dtDataTable As New clsDtPricingOtherData
						daAdapter.Fill(dtDataTable)
						Return dtDataTable
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Reads every row of the table with no filter. On a large table the whole result is held
		''' in memory.
		''' </summary>
		Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
				"[fldPricingOtherMinFat], " & _
				"[fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], " & _
				"[fldPricingOtherMaxWeight], " & _
				"[fldPricingOtherPenalty] " & _
				"FROM [PricingOtherData]"
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

					cmdToExecute.CommandTimeout = 30
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						' Naming the source table maps the result onto the DataSet table called
						' PricingOtherData, so the rows land in the typed table rather than in a
						' default-named one.
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Reads the whole table sorted by strOrderBy. An empty or Nothing sort leaves the rows
		''' unsorted.
		''' </summary>
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				' There is no WHERE here, so the whole table comes back in the order given by the
				' checked sort term.
				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
				"[fldPricingOtherMinFat], " & _
				"[fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], " & _
				"[fldPricingOtherMaxWeight], " & _
				"[fldPricingOtherPenalty] " & _
				"FROM [PricingOtherData] ORDER BY " & CheckPricingOtherOrderBy(strOrderBy)
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

					cmdToExecute.CommandTimeout = 30
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				' Collects one equality condition per parameter. The conditions are joined only
				' after every name has passed the prefix check.
				Dim lstrWhere As New List(Of String)

				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
				"[fldPricingOtherMinFat], " & _
				"[fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], " & _
				"[fldPricingOtherMaxWeight], " & _
				"[fldPricingOtherPenalty] " & _
				"FROM [PricingOtherData]"

				' Convert the parameters into a SQL string
				For Each parExecute As SqlClient.SqlParameter In aspParams
					' Each parameter name does double duty, as the placeholder and, without its
					' "@", as the column name. A name lacking the prefix could not be bound, so it
					' is refused before any SQL is built.
					If Not parExecute.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parExecute.ParameterName)
					End If
					' Trim removes "@" from both ends of the name, and the remainder goes into
					' brackets verbatim. A name that is not a real column therefore fails on the
					' server and surfaces through the wrapped exception.
					lstrWhere.Add("[" & parExecute.ParameterName.Trim(New Char() {"@"c}) & "] = " & parExecute.ParameterName)
				Next
				If lstrWhere.Count > 0 Then
					' The conditions are joined with AND, so a row must satisfy every parameter.
					' For example, two parameters give exactly one " AND ".
					strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
				End If
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					' The same parameter objects are attached after the text is built, so each
					' placeholder in the WHERE has exactly one matching value.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Same parameter-driven filter as the GetDataSet overload above, followed by the checked
		''' sort term.
		''' </summary>
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				Dim lstrWhere As New List(Of String)

				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
				"[fldPricingOtherMinFat], " & _
				"[fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], " & _
				"[fldPricingOtherMaxWeight], " & _
				"[fldPricingOtherPenalty] " & _
				"FROM [PricingOtherData]"
				' Convert the parameters into a SQL string
				For Each parExecute As SqlClient.SqlParameter In aspParams
					If Not parExecute.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parExecute.ParameterName)
					End If
					lstrWhere.Add("[" & parExecute.ParameterName.Trim(New Char() {"@"c}) & "] = " & parExecute.ParameterName)
				Next
				If lstrWhere.Count > 0 Then
					strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
				End If
				' ORDER BY is appended after the optional WHERE, which is the order SQL requires.
				' The sort therefore applies whether or not any parameters were given.
				strSQL &= " ORDER BY " & CheckPricingOtherOrderBy(strOrderBy)
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Like the parameter-driven GetDataSet, except that string values are matched with LIKE.
		''' This lets the caller pass patterns such as "A%" for the code.
		''' </summary>
		Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				Dim lstrWhere As New List(Of String)

				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
				"[fldPricingOtherMinFat], " & _
				"[fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], " & _
				"[fldPricingOtherMaxWeight], " & _
				"[fldPricingOtherPenalty] " & _
				"FROM [PricingOtherData]"
				' Convert the parameters into a SQL string
				For Each parExecute As SqlClient.SqlParameter In aspParams
					If Not parExecute.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parExecute.ParameterName)
					End If
					' The choice depends on the runtime type of Value, not on the parameter's
					' declared SqlDbType. A String such as "A%" matches every code beginning with
					' A. An Integer 3 or a Decimal weight is compared with "=" instead, and so is
					' a DBNull value, since DBNull is not a String.
					If TypeOf parExecute.Value Is String Then
						lstrWhere.Add("[" & parExecute.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parExecute.ParameterName)
					Else
						lstrWhere.Add("[" & parExecute.ParameterName.Trim(New Char() {"@"c}) & "] = " & parExecute.ParameterName)
					End If
				Next
				If lstrWhere.Count > 0 Then
					strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
				End If
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Combines the LIKE-style filter with the checked sort term. The filter conditions are
		''' built exactly as in GetDataSetLike.
		''' </summary>
		Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				Dim lstrWhere As New List(Of String)

				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
				"[fldPricingOtherMinFat], " & _
				"[fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], " & _
				"[fldPricingOtherMaxWeight], " & _
				"[fldPricingOtherPenalty] " & _
				"FROM [PricingOtherData]"
				' Convert the parameters into a SQL string
				For Each parExecute As SqlClient.SqlParameter In aspParams
					If Not parExecute.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parExecute.ParameterName)
					End If
					If TypeOf parExecute.Value Is String Then
						lstrWhere.Add("[" & parExecute.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parExecute.ParameterName)
					Else
						lstrWhere.Add("[" & parExecute.ParameterName.Trim(New Char() {"@"c}) & "] = " & parExecute.ParameterName)
					End If
				Next
				If lstrWhere.Count > 0 Then
					strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
				End If
				' The sort is appended after the WHERE, so it applies even when no parameters were
				' passed.
				strSQL &= " ORDER BY " & CheckPricingOtherOrderBy(strOrderBy)
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Same exact five-key query as GetDataTable, but the rows are returned inside the typed
		''' DataSet under the PricingOtherData table.
		''' </summary>
		Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
				"[fldPricingOtherMinFat], " & _
				"[fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], " & _
				"[fldPricingOtherMaxWeight], " & _
				"[fldPricingOtherPenalty] " & _
				"FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Exact five-key lookup into the typed DataSet, with the rows ordered by the checked sort
		''' expression.
		''' </summary>
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
				"[fldPricingOtherMinFat], " & _
				"[fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], " & _
				"[fldPricingOtherMaxWeight], " & _
				"[fldPricingOtherPenalty] " & _
				"FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight ORDER BY " & CheckPricingOtherOrderBy(strOrderBy)
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Runs the same exact-key query as the matching GetDataSet overload and differs only in
		''' the label of its error message. The DataSet may hold zero rows, which the caller must
		''' check.
		''' </summary>
		Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
					"[fldPricingOtherMinFat], " & _
					"[fldPricingOtherMaxFat], " & _
					"[fldPricingOtherMinWeight], " & _
					"[fldPricingOtherMaxWeight], " & _
					"[fldPricingOtherPenalty] " & _
					"FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetRecord: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Builds the same equality filter from parameter names as GetDataSet. An empty parameter
		''' list therefore returns the whole table, not a single record.
		''' </summary>
		Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				Dim lstrWhere As New List(Of String)

				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
					"[fldPricingOtherMinFat], " & _
					"[fldPricingOtherMaxFat], " & _
					"[fldPricingOtherMinWeight], " & _
					"[fldPricingOtherMaxWeight], " & _
					"[fldPricingOtherPenalty] " & _
					"FROM [PricingOtherData]"
				' Convert the parameters into a SQL string
				For Each parExecute As SqlClient.SqlParameter In aspParams
					If Not parExecute.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parExecute.ParameterName)
					End If
					lstrWhere.Add("[" & parExecute.ParameterName.Trim(New Char() {"@"c}) & "] = " & parExecute.ParameterName)
				Next
				If lstrWhere.Count > 0 Then
					strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
				End If
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)

					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetRecord: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' Uses the LIKE-for-strings filter of GetDataSetLike. A string pattern with wildcards can
		''' return many rows despite the method name.
		''' </summary>
		Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPricingOtherData
			'*	Create the DataSet and fill with data
			Try
				Dim lstrWhere As New List(Of String)

				Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
					"[fldPricingOtherMinFat], " & _
					"[fldPricingOtherMaxFat], " & _
					"[fldPricingOtherMinWeight], " & _
					"[fldPricingOtherMaxWeight], " & _
					"[fldPricingOtherPenalty] " & _
					"FROM [PricingOtherData]"
				' Convert the parameters into a SQL string
				For Each parExecute As SqlClient.SqlParameter In aspParams
					If Not parExecute.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parExecute.ParameterName)
					End If
					If TypeOf parExecute.Value Is String Then
						lstrWhere.Add("[" & parExecute.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parExecute.ParameterName)
					Else
						lstrWhere.Add("[" & parExecute.ParameterName.Trim(New Char() {"@"c}) & "] = " & parExecute.ParameterName)
					End If
				Next
				If lstrWhere.Count > 0 Then
					strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
				End If
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)

					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						Dim dsDataSet As New clsDsPricingOtherData
						daAdapter.Fill(dsDataSet, "PricingOtherData")
						Return dsDataSet
					End Using
				End Using
			Catch Exp As Threading.ThreadAbortException
				Throw
			Catch Exp As Exception
				Throw New ApplicationException("clsDbPricingOtherData.GetRecord: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
			End Try
		End Function

		''' <summary>
		''' The pattern allows column names, each with an optional ASC or DESC. So
		''' "[fldPricingOtherCode] ASC, fldPricingOtherPenalty DESC" passes, while any text with
		''' quotes, semicolons, dashes or parentheses is rejected. Nothing, an empty string and
		''' plain whitespace pass this check and leave the rows unsorted.
		''' </summary>
		Private Shared Function CheckPricingOtherOrderBy(ByVal strOrderBy As String) As String
			'*	Only column names, brackets, commas, dots and sort directions are allowed in a sort expression
			If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' The rejected text is echoed in the message. Because this runs inside each
				' caller's Try, the caller's ApplicationException wraps it.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' A Nothing sort skips the pattern test above and is passed straight to OrderByTerm.
			' Any other text reaches this point only after matching SortListOrBlankPattern.
			Return OrderByTerm(strOrderBy)
		End Function

#End Region

#Region " Insert Data Block "

#End Region

#Region " Update Data Block "

#End Region

#Region " Delete Data Block "

#End Region

    ''' <summary>
    ''' Reads inside the caller's open transaction and returns the first row of the table. It
    ''' returns Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbPricingOtherData.clsDrPricingOtherData
      ' Starts as Nothing and stays so unless at least one row is read. That is the empty-table
      ' result the caller must test for.
      Dim drReturn As clsDbPricingOtherData.clsDrPricingOtherData = Nothing
      Try
        Dim strSQL As String = "SELECT [fldPricingOtherCode], " & _
          "[fldPricingOtherMinFat], " & _
          "[fldPricingOtherMaxFat], " & _
          "[fldPricingOtherMinWeight], " & _
          "[fldPricingOtherMaxWeight], " & _
          "[fldPricingOtherPenalty] " & _
          "FROM [PricingOtherData]"
        ' Passing the transaction lets the read run on a connection that already has a pending
        ' local transaction. SqlClient rejects a command without it there, and with it the read
        ' also sees that transaction's uncommitted changes.
        Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

          cmdToExecute.CommandTimeout = 30
          Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
            ' The typed table exists only to receive the fill. The Using block disposes it once
            ' the first row has been taken.
            Using dtTable As clsDbPricingOtherData.clsDtPricingOtherData = New clsDbPricingOtherData.clsDtPricingOtherData
              daAdapter.Fill(dtTable)
              ' The query has neither WHERE nor ORDER BY, so which row comes first is left to the
              ' server. For example, a table holding three rows yields whichever row the server
              ' returns first.
              If dtTable.Rows.Count > 0 Then
                drReturn = dtTable.Rows(0)
              End If
            End Using
          End Using
        End Using
      Catch Exp As Threading.ThreadAbortException
        Throw
      Catch Exp As Exception
        Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
      End Try
      ' The return sits after the Try, so an empty result yields the Nothing set at the start,
      ' while any failure has already thrown.
      Return drReturn
    End Function
End Class
