' Reads rows of the ProductRetailSpecial table into typed data objects, choosing the rows by the
' product code and company ID pair, by equality or LIKE filters built from caller-supplied
' SqlParameters, or taking the whole table. The GetDataSet and GetRecord methods open and dispose
' their own connection from Connection.PcsConnectionString and return a typed data set. The
' GetDataRow and GetDataTable methods run on a connection the caller passes in and return one
' typed row or a typed table. The sort variants check the order text against
' SortListOrBlankPattern and then append OrderByTerm's result after ORDER BY. Every method passes
' ThreadAbortException through unchanged and wraps any other failure in an ApplicationException.
Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsDbProductRetailSpecial

	'''<exclude group="GetDataSet" />
	Friend Shared Function GetDataSet(ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDsProductRetailSpecial

		' Each method here uses the same Try: SQL, connection and fill errors all leave as an
		' ApplicationException whose message starts with a method name and the table name, so
		' callers need to catch only that type.
		Try

			' The query lists 13 columns by name, and both key values are bound as parameters, so
			' a product code containing quotes is matched literally and never alters the SQL.
			Const strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			' The connection belongs to this method alone, and the Using disposes it on the early
			' Return and on any exception, so no pooled connection is left open.
			Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

					' The value is in seconds: a query that runs longer than 30 seconds fails, and
					' that failure arrives here wrapped by the outer Catch.
					scCommand.CommandTimeout = 30

					' AddWithValue takes the SQL type from the .NET value, so the String becomes
					' an nvarchar parameter and the Long a bigint.
					scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

					Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
						Dim dsDataSet As New clsDsProductRetailSpecial
						' The adapter fills the table named "ProductRetailSpecial" inside the
						' typed data set; when no row matches, the caller gets that table with
						' zero rows, not Nothing.
						sdaAdapter.Fill(dsDataSet, "ProductRetailSpecial")
						Return dsDataSet
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exc As Threading.ThreadAbortException
			' A thread abort is rethrown as it is, so it is never hidden inside the
			' ApplicationException raised below.
			Throw
		Catch exc As Exception
			' The original exception is kept as InnerException, and its message is appended to the
			' prefix, so the SQL Server error text survives the wrapping.
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

	End Function

	'''<exclude group="GetDataSetSort" />
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDsProductRetailSpecial

		Try

			' The sort text is pasted straight into the SQL, so only column names, each with an
			' optional ASC or DESC, pass. "[fldProductRetailSpecialStartDate] DESC,
			' fldProductCode" is accepted, but any text with a quote, semicolon, hyphen or
			' parenthesis is refused. This check sits inside the Try, so its refusal comes back
			' wrapped in the outer ApplicationException.
			If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then _
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)

			' The ORDER BY part is joined onto the text only after the check above has passed,
			' which is why this is a Dim and not a Const like the unsorted query.
			Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

					Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
						Dim dsDataSet As New clsDsProductRetailSpecial
						sdaAdapter.Fill(dsDataSet, "ProductRetailSpecial")
						Return dsDataSet
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Runs the same key query as GetDataSet and returns the same shape: one typed data set whose
	''' table is empty when the product and company pair has no row.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDsProductRetailSpecial

		Try

			Const strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

					scCommand.CommandTimeout = 30

					scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

					Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
						Dim dsDataSet As New clsDsProductRetailSpecial
						sdaAdapter.Fill(dsDataSet, "ProductRetailSpecial")
						Return dsDataSet
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Builds its WHERE clause from the parameters themselves: each parameter name, minus its '@',
	''' is used as a column name, and each value is bound as that parameter.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductRetailSpecial

		Try

			Dim strSql As String
			Dim lstConditions As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams

				' The name appears in the SQL twice, once as the bracketed column and once as the
				' placeholder, so a name without '@' is refused before any SQL is built.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' For a parameter named "@fldProductRetailSpecialActive" this adds
				' "[fldProductRetailSpecialActive] = @fldProductRetailSpecialActive"; Trim strips
				' '@' from both ends of the name, not only the front.
				lstConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next

			' With no parameters the list stays empty, no WHERE is added, and the whole table is
			' returned; with two parameters the conditions are joined as "A = @A AND B = @B".
			If lstConditions.Count > 0 Then _
				strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

			Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

					scCommand.CommandTimeout = 30
					' The same SqlParameter objects whose names shaped the SQL are added to the
					' command, so every placeholder in the WHERE clause has a bound value.
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
						Dim dsDataSet As New clsDsProductRetailSpecial
						sdaAdapter.Fill(dsDataSet, "ProductRetailSpecial")
						Return dsDataSet
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Works like the ParamArray GetRecord, except that parameters holding strings are compared
	''' with LIKE, so the caller can put wildcards in those values.
	''' </summary>
	Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductRetailSpecial

		Try

			Dim strSql As String
			Dim lstConditions As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' The choice depends on the value's runtime type, not on the parameter's
				' SqlDbType: a Long company ID keeps "=", while a String product code gets LIKE.
				If TypeOf spParam.Value Is String Then

					' For "@fldProductCode" holding "AB%" this adds "[fldProductCode] LIKE
					' @fldProductCode", which matches every code starting with AB; a string with
					' no '%' still treats '_' and '[' as wildcards.
					lstConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else

					' Values that are Nothing or DBNull are not String, so they also take this
					' equality branch.
					lstConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstConditions.Count > 0 Then _
				strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

			Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
						Dim dsDataSet As New clsDsProductRetailSpecial
						sdaAdapter.Fill(dsDataSet, "ProductRetailSpecial")
						Return dsDataSet
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

	End Function

	''' <exclude />
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrProductRetailSpecial

		' Stays Nothing unless the query returns a row, so callers must test the result for
		' Nothing before using it.
		Dim drData As clsDrProductRetailSpecial = Nothing
		Try

			Const strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			' This overload does not open or close the connection itself: SqlDataAdapter.Fill
			' opens a closed connection and closes it again afterwards, and it leaves an open
			' connection open.
			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					Using dtDataTable As New clsDtProductRetailSpecial
						sdaAdapter.Fill(dtDataTable)
						' The query has no ORDER BY, so the row kept is whichever one the server
						' returns first; every other row is discarded together with the table.
						If dtDataTable.Rows.Count > 0 Then _
							drData = CType(dtDataTable.Rows(0), clsDrProductRetailSpecial)
					End Using
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Returns the first row that matches all the equality conditions built from the parameters, or
	''' Nothing when none match; with no parameters it returns the first row of the whole table.
	''' </summary>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection _
			, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductRetailSpecial

		Dim drData As clsDrProductRetailSpecial = Nothing
		Try

			Dim strSql As String
			Dim lstConditions As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next

			If lstConditions.Count > 0 Then _
				strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					Using dtDataTable As New clsDtProductRetailSpecial
						sdaAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then _
							drData = CType(dtDataTable.Rows(0), clsDrProductRetailSpecial)
					End Using
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

		Return drData
	End Function

	''' <summary>
	''' The same LIKE-or-equals rule as GetRecordLike applies, but on the caller's connection, and
	''' only the first matching row is returned.
	''' </summary>
	Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection _
			, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductRetailSpecial

		Dim drData As clsDrProductRetailSpecial = Nothing
		Try

			Dim strSql As String
			Dim lstConditions As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' For example, passing "@fldProductCode" = "X%" together with
				' "@fldProductRetailSpecialCompanyID" = 5L yields "[fldProductCode] LIKE
				' @fldProductCode AND [fldProductRetailSpecialCompanyID] =
				' @fldProductRetailSpecialCompanyID".
				If TypeOf spParam.Value Is String Then

					lstConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else

					lstConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstConditions.Count > 0 Then _
				strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					Using dtDataTable As New clsDtProductRetailSpecial
						sdaAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then _
							drData = CType(dtDataTable.Rows(0), clsDrProductRetailSpecial)
					End Using
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Looks up a row by its product code and company ID on the caller's connection; a pair with no
	''' row gives Nothing instead of an exception.
	''' </summary>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDrProductRetailSpecial

		Dim drData As clsDrProductRetailSpecial = Nothing
		Try

			Const strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					Using dtDataTable As New clsDtProductRetailSpecial
						sdaAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then _
							drData = CType(dtDataTable.Rows(0), clsDrProductRetailSpecial)
					End Using
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataRow: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Loads every row of the table through the caller's connection into a new typed table.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtProductRetailSpecial

		Dim dtData As clsDtProductRetailSpecial
		Try

			Const strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					' The table is created here but not put in a Using, because it is handed back
					' to the caller, who then owns and disposes it.
					dtData = New clsDtProductRetailSpecial
					sdaAdapter.Fill(dtData)
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

		Return dtData
	End Function

	''' <summary>
	''' The order text comes before the connection here, unlike the ParamArray overloads, where the
	''' connection must come first so that the parameters can come last.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtProductRetailSpecial

		Dim dtData As clsDtProductRetailSpecial
		Try

			' Same check as in GetDataSetSort: the text follows ORDER BY unquoted, so it may hold
			' only column names, brackets, dots, commas, whitespace and words such as ASC or DESC.
			If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then _
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)

			Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					dtData = New clsDtProductRetailSpecial
					sdaAdapter.Fill(dtData)
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

		Return dtData
	End Function

	''' <summary>
	''' Returns all rows that satisfy every equality condition taken from the parameters, in server
	''' order, and returns an empty table when nothing matches.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection _
			, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductRetailSpecial

		Dim dtData As clsDtProductRetailSpecial
		Try

			Dim strSql As String
			Dim lstConditions As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next

			If lstConditions.Count > 0 Then _
				strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					dtData = New clsDtProductRetailSpecial
					sdaAdapter.Fill(dtData)
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

		Return dtData
	End Function

	''' <summary>
	''' Combines the parameter filter with a checked sort: the WHERE clause is built first, and the
	''' ORDER BY part is appended to the end of the SQL after it.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection _
			, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductRetailSpecial

		Dim dtData As clsDtProductRetailSpecial
		Try

			Dim strSql As String
			Dim lstConditions As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next

			If lstConditions.Count > 0 Then _
				strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

			' The parameter names are checked before the order text, so when both are bad, the
			' error reported is the missing '@'.
			If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then _
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' For "[fldProductRetailSpecialStartDate] DESC" with a single "@fldProductCode"
			' parameter, the SQL ends "WHERE [fldProductCode] = @fldProductCode ORDER BY "
			' followed by whatever OrderByTerm returns for that text.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
					dtData = New clsDtProductRetailSpecial
					sdaAdapter.Fill(dtData)
				End Using
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
		End Try

		Return dtData
	End Function

End Class
