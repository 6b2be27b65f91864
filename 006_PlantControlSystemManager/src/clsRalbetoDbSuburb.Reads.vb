Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSuburb

#Region "Select Procedures"

	''' <summary>
	''' Gets a populated data table
	''' </summary>
	''' <param name="strOrderBy">SQL ORDER BY clause</param>
	''' <param name="aspParams">collection of SqlParameters to match records on (does not accept collections or nulls)</param>
	''' <returns>data table of Suburb records</returns>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSuburb
		Try

			' build WHERE clause
			Dim lstrWhere As New List(Of String)
			' These four columns are the ones each query in this class selects. Keep them in step
			' with the typed table and row classes.
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each lsp As SqlParameter In aspParams
				' Each parameter name is also the column name, because the text after the "@" is
				' bracketed into the SQL. "@SuburbName" becomes [SuburbName], so every name must
				' match a column of [Suburb]. A name without "@" is rejected before any SQL is
				' built.
				If Not lsp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lsp.ParameterName)

				' use LIKE for strings but = for all other types
				If TypeOf lsp.Value Is String Then
					' String values get LIKE, so the caller supplies any wildcards. "Bel%" matches
					' every name starting with Bel, and "Bel" without a wildcard matches only Bel.
					' A Nothing value is not a String, so it falls to the equality branch below.
					lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & lsp.ParameterName)
				Else
					lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lsp.ParameterName)
				End If
			Next
			' combine WHERE clause
			If lstrWhere.Count > 0 Then
				' Conditions are ANDed in the order the parameters were passed. "@SuburbName" =
				' "Bel%" then "@SuburbID" = 5 gives "WHERE [SuburbName] LIKE @SuburbName AND
				' [SuburbID] = @SuburbID". With no parameters there is no WHERE, so every row is
				' read.
				lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			End If
			' ORDER BY has to follow the WHERE clause, so it is appended last. It is free text, so
			' it goes through CheckOrderBy first.
			lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				' The Using block disposes the connection even when Fill throws. The explicit
				' Close further down runs only on the success path.
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					' The timeout is 15 seconds. A timeout arrives as a SqlException and leaves
					' this method wrapped in the ApplicationException below.
					lcmdCommand.CommandTimeout = 15
					' These are the caller's own SqlParameter objects, not copies. A SqlParameter
					' can belong to only one parameter collection at a time, so a caller needs new
					' instances for each call.
					lcmdCommand.Parameters.AddRange(aspParams)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data table
						GetDataTableLikeSort = New clsRalbetoDtSuburb
						' The SELECT list names the four columns that Fill loads into the typed
						' table. Renaming or dropping one changes what the table receives.
						ldaAdapter.Fill(GetDataTableLikeSort)
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			' A thread abort is rethrown as is, so callers see the abort itself and not an
			' ApplicationException from the handler below.
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data table based on SuburbID
	''' </summary>
	''' <param name="intSuburbID">(PK)</param>
	''' <returns>data table with 1 record, otherwise an empty data table</returns>
	''' <remarks>Assumes 1 record based on parameters</remarks>
	Friend Shared Function GetDataTable(ByVal intSuburbID As Integer) As clsRalbetoDtSuburb
		Try
			' SuburbID is the key, so the table holds one row or none. A missing ID gives an empty
			' table, not an error.
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID"

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data table
						GetDataTable = New clsRalbetoDtSuburb
						ldaAdapter.Fill(GetDataTable)
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data table based on SuburbID
	''' </summary>
	''' <param name="strOrderBy">SQL ORDER BY clause</param>
	''' <param name="intSuburbID">(PK)</param>
	''' <returns>data table with 1 record, otherwise an empty data table</returns>
	''' <remarks>Assumes 1 record based on parameters</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intSuburbID As Integer) As clsRalbetoDtSuburb
		Try
			' The filter is a single key, so ORDER BY only affects a result of at most one row. An
			' invalid clause still throws before the connection opens.
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID ORDER BY " & CheckOrderBy(strOrderBy)

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data table
						GetDataTableSort = New clsRalbetoDtSuburb
						ldaAdapter.Fill(GetDataTableSort)
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set
	''' </summary>
	''' <returns>data set of all Suburb records</returns>
	Friend Shared Function GetDataSet() As clsRalbetoDsSuburb
		Try
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetDataSet = New clsRalbetoDsSuburb
						' Rows go into the data set's table named "Suburb". If the typed data set
						' used another table name, Fill would add a new untyped table for them.
						ldaAdapter.Fill(GetDataSet, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set
	''' </summary>
	''' <param name="strOrderBy">SQL ORDER BY clause</param>
	''' <returns>data set of all Suburb records</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsSuburb
		Try
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] ORDER BY " & CheckOrderBy(strOrderBy)

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetDataSetSort = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetDataSetSort, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set
	''' </summary>
	''' <param name="aspParams">collection of SqlParameters to match records on (does not accept collections or nulls)</param>
	''' <returns>data set of all Suburb records</returns>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
		Try

			' build WHERE clause
			Dim lstrWhere As New List(Of String)
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each lsp As SqlParameter In aspParams
				If Not lsp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lsp.ParameterName)

				' Every parameter is matched with "=", strings included. "Bel%" here matches only
				' the literal text Bel%, unlike the LIKE overloads.
				lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lsp.ParameterName)
			Next
			' combine WHERE clause
			If lstrWhere.Count > 0 Then
				' Several parameters are ANDed, and none at all returns the whole table.
				lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			End If

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddRange(aspParams)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetDataSet = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetDataSet, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set
	''' </summary>
	''' <param name="strOrderBy">SQL ORDER BY clause</param>
	''' <param name="aspParams">collection of SqlParameters to match records on (does not accept collections or nulls)</param>
	''' <returns>data set of all Suburb records</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
		Try

			' build WHERE clause
			Dim lstrWhere As New List(Of String)
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each lsp As SqlParameter In aspParams
				If Not lsp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lsp.ParameterName)

				' Equality only, as in GetDataSet. Sorting is added after the WHERE clause below.
				lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lsp.ParameterName)
			Next
			' combine WHERE clause
			If lstrWhere.Count > 0 Then
				lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			End If
			' The ORDER BY follows the WHERE clause, and the caller's text is checked before it is
			' appended.
			lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddRange(aspParams)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetDataSetSort = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetDataSetSort, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set
	''' </summary>
	''' <param name="aspParams">collection of SqlParameters to match records on (does not accept collections or nulls)</param>
	''' <returns>data set of all Suburb records</returns>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
		Try
			' build WHERE clause
			Dim lstrWhere As New List(Of String)
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each lsp As SqlParameter In aspParams
				If Not lsp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lsp.ParameterName)

				' use LIKE for strings but = for all other types
				If TypeOf lsp.Value Is String Then
					' String values use LIKE, so % and _ inside them act as wildcards. Other types
					' use "=".
					lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & lsp.ParameterName)
				Else
					lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lsp.ParameterName)
				End If
			Next
			' combine WHERE clause
			If lstrWhere.Count > 0 Then
				lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			End If

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddRange(aspParams)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetDataSetLike = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetDataSetLike, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set
	''' </summary>
	''' <param name="strOrderBy">SQL ORDER BY clause</param>
	''' <param name="aspParams">collection of SqlParameters to match records on (does not accept collections or nulls)</param>
	''' <returns>data set of all Suburb records</returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
		Try

			' build WHERE clause
			Dim lstrWhere As New List(Of String)
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each lsp As SqlParameter In aspParams
				If Not lsp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lsp.ParameterName)

				' use LIKE for strings but = for all other types
				If TypeOf lsp.Value Is String Then
					' String values use LIKE, other types use "=". The sort clause is then
					' appended after the combined conditions.
					lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & lsp.ParameterName)
				Else
					lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lsp.ParameterName)
				End If
			Next
			' combine WHERE clause
			If lstrWhere.Count > 0 Then
				lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			End If
			lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddRange(aspParams)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetDataSetLikeSort = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetDataSetLikeSort, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set based on SuburbID
	''' </summary>
	''' <param name="intSuburbID">(PK)</param>
	''' <returns>data set with 1 record, otherwise an empty data set</returns>
	''' <remarks>Assumes 1 record based on parameters</remarks>
	Friend Shared Function GetDataSet(ByVal intSuburbID As Integer) As clsRalbetoDsSuburb
		Try
			' Same query as GetDataTable(Integer), but loaded into the data set's "Suburb" table.
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID"

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetDataSet = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetDataSet, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set based on SuburbID
	''' </summary>
	''' <param name="strOrderBy">SQL ORDER BY clause</param>
	''' <param name="intSuburbID">(PK)</param>
	''' <returns>data set with 1 record, otherwise an empty data set</returns>
	''' <remarks>Assumes 1 record based on parameters</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intSuburbID As Integer) As clsRalbetoDsSuburb
		Try
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID ORDER BY " & CheckOrderBy(strOrderBy)

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetDataSetSort = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetDataSetSort, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set based on SuburbID
	''' </summary>
	''' <param name="intSuburbID">(PK)</param>
	''' <returns>data set with 1 record, otherwise an empty data set</returns>
	''' <remarks>Assumes 1 record based on parameters</remarks>
	Friend Shared Function GetRecord(ByVal intSuburbID As Integer) As clsRalbetoDsSuburb
		Try
			' Same query and result as GetDataSet(Integer): one row for a known ID, an empty table
			' otherwise.
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID"

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetRecord = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetRecord, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetRecord: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set based on the parameters
	''' </summary>
	''' <param name="aspParams">collection of SqlParameters to match records on (does not accept collections or nulls)</param>
	''' <returns>data set of all Suburb records</returns>
	''' <remarks>Assumes 1 record based on parameters</remarks>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
		Try

			' build WHERE clause
			Dim lstrWhere As New List(Of String)
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each lsp As SqlParameter In aspParams
				If Not lsp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lsp.ParameterName)

				' Equality only. Every matching row is returned, so a filter that is not unique
				' yields more than one record.
				lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lsp.ParameterName)
			Next
			' combine WHERE clause
			If lstrWhere.Count > 0 Then
				lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			End If

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddRange(aspParams)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetRecord = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetRecord, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetRecord: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated data set based on the parameters
	''' </summary>
	''' <param name="aspParams">collection of SqlParameters to match records on (does not accept collections or nulls)</param>
	''' <returns>data set of all Suburb records</returns>
	''' <remarks>Assumes 1 record based on parameters</remarks>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
		Try
			' build WHERE clause
			Dim lstrWhere As New List(Of String)
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each lsp As SqlParameter In aspParams
				If Not lsp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lsp.ParameterName)

				' use LIKE for strings but = for all other types
				If TypeOf lsp.Value Is String Then
					' String values use LIKE, so one pattern can return several records.
					lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & lsp.ParameterName)
				Else
					lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lsp.ParameterName)
				End If
			Next
			' combine WHERE clause
			If lstrWhere.Count > 0 Then
				lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			End If

			' create a small connection
			Using lscConnection As New SqlConnection(Connection.RalbetoConnectionString)
				lscConnection.Open()

				' create a short command
				Using lcmdCommand As New SqlCommand(lstrSQL, lscConnection)
					lcmdCommand.CommandTimeout = 15
					lcmdCommand.Parameters.AddRange(aspParams)

					' create the adapter
					Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

						' fill the data set
						GetRecordLike = New clsRalbetoDsSuburb
						ldaAdapter.Fill(GetRecordLike, "Suburb")
					End Using
				End Using

				' close connection
				lscConnection.Close()
			End Using

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetRecord: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated datarow
	''' </summary>
	''' <param name="scConnection">SqlConnection to use for command</param>
	''' <remarks>Connection must be already open, or will throw an exception</remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrSuburb
		' Nothing is the result when no row comes back, so callers must test for it.
		GetDataRow = Nothing
		Try
			' No WHERE and no ORDER BY, so the row returned is whichever the server sends first,
			' and that is not fixed.
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"

			' create a short command
			Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
				lcmdCommand.CommandTimeout = 15

				' create the adapter
				Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

					' fill the data table and return first row
					Using ldtDataTable As New clsRalbetoDtSuburb
						' The typed table only carries the row back. Only its first row is handed
						' to the caller.
						ldaAdapter.Fill(ldtDataTable)
						' The cast holds because the typed table creates clsRalbetoDrSuburb rows. Any
						' rows after the first are dropped.
						If ldtDataTable.Rows.Count > 0 Then GetDataRow = DirectCast(ldtDataTable.Rows(0), clsRalbetoDrSuburb)
					End Using
				End Using
			End Using

			' leave open connection

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

	''' <summary>
	''' Gets a populated datarow
	''' </summary>
	''' <param name="scConnection">SqlConnection to use for command</param>
	''' <param name="aspParams">collection of SqlParameters to match records on (does not accept collections or nulls)</param>
	''' <remarks>Connection must be already open, or will throw an exception</remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSuburb
		GetDataRow = Nothing
		Try

			' build WHERE clause
			Dim lstrWhere As New List(Of String)
			Dim lstrSQL As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			For Each lsp As SqlParameter In aspParams
				' Names follow the same rule as the other builders: "@" first, and the rest must
				' be a column of [Suburb].
				If Not lsp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lsp.ParameterName)

				' Equality only, strings included, so no wildcards are read.
				lstrWhere.Add("[" & lsp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lsp.ParameterName)
			Next
			' combine WHERE clause
			If lstrWhere.Count > 0 Then
				' With no parameters this reads the whole table and returns its first row.
				lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			End If

			' create a short command
			Using lcmdCommand As New SqlCommand(lstrSQL, scConnection)
				lcmdCommand.CommandTimeout = 15
				' The caller's SqlParameter objects are attached to this command, so new instances
				' are needed for each call.
				lcmdCommand.Parameters.AddRange(aspParams)

				' create the adapter
				Using ldaAdapter As New SqlDataAdapter(lcmdCommand)

					' fill the data table and return first row
					Using ldtDataTable As New clsRalbetoDtSuburb
						ldaAdapter.Fill(ldtDataTable)
						' Only the first matching row is returned. With no ORDER BY, which match
						' comes first is not fixed.
						If ldtDataTable.Rows.Count > 0 Then GetDataRow = DirectCast(ldtDataTable.Rows(0), clsRalbetoDrSuburb)
					End Using
				End Using
			End Using

			' leave open connection

		Catch lexError As System.Threading.ThreadAbortException
			Throw

		Catch lexError As Exception
			' Allow the class error handler to trap this error in release mode
			Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & lexError.Message, lexError)
		End Try
	End Function

#End Region

End Class
