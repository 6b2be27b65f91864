' Reads, deletes and filters rows of the PalletStockDetails table through ADO.NET. The Fill
' variants build a SELECT over four columns and add equality or LIKE predicates derived from the
' names of the SqlParameter objects passed in. The sorted variants append an ORDER BY that
' SafeOrderBy has checked, and every Fill loads rows into a DataSet table named
' "PalletStockDetails" on the caller's connection and transaction. The Delete variants build the
' same predicates for a DELETE, either on a connection they open from
' Connection.PcsConnectionString or on one the caller supplies. The Lookup functions filter an
' already filled typed table in memory, and the Param helpers create the correctly named and typed
' parameters that all of these expect.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletStockDetails

#Region " Fill Methods "

#Region " FillSort "

' /---------------------------------------------------------------------
' /
' / FillSort Method for table "clsDbPalletStockDetails"
' /
' /---------------------------------------------------------------------
Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
	' Unfiltered read of the whole table in a chosen order. The sort text is never concatenated as
	' given: SafeOrderBy rebuilds it from whitelisted column names. An invalid sort therefore
	' throws inside this Try and reaches the caller wrapped in the ApplicationException below.
	Try
		' Build the SQL statement
		Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] ORDER BY " & SafeOrderBy(strOrderBy)

		' The command is enlisted in the caller's transaction. SqlCommand refuses to run on a
		' connection that has a pending local transaction unless that transaction is set on the
		' command, so callers inside a transaction must pass it here.
		Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
			' Thirty seconds, the same limit every command in this class uses.
			cmdCommand.CommandTimeout = 30

			Using daAdapter As New SqlDataAdapter(cmdCommand)
				' Fill adds rows to the named table and creates the table if the DataSet lacks it.
				' Existing rows are not cleared, so repeated calls accumulate rows, or refresh
				' them where the table has a primary key.
				daAdapter.Fill(dsDataSet, "PalletStockDetails")
			End Using
		End Using
	Catch err As System.Threading.ThreadAbortException
		' Rethrown as is so a thread abort keeps its own type instead of being wrapped like
		' ordinary errors below.
		Throw
	Catch err As Exception
		' The original exception is kept as InnerException, so the SQL error details survive the
		' wrapping.
		Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table ""PalletStockDetails"": " & err.Message, err)
	End Try
End Sub
#End Region

#Region " Fill "

''' <summary>
''' Fill a DataTable with selected data.
''' </summary>
''' <param name="dsDataSet">DataTable to fill</param>
''' <param name="aspParams">Selection criteria and parameters</param>
Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

	' Each parameter's name, minus its '@', is used as the column name. For example,
	' ParamfldTransactionID(7) becomes "[fldTransactionID] = @fldTransactionID". With no
	' parameters there is no WHERE clause and the whole table is loaded.
	Try
		Dim strSQL As String
		Dim aryPredicates As New List(Of String)
		Dim spParam As SqlParameter

		' Build the SQL statement including parameters
		strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

		' Predicates come only from parameter names, never from values. Values travel as real SQL
		' parameters, and a name must match a column exactly, or the server rejects the query.
		For Each spParam In aspParams
			' The name serves both as the placeholder and, once stripped, as the column. Without
			' the leading '@' the placeholder would be read as a column name, so such input is
			' refused up front.
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Equality predicate
			aryPredicates.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
		Next

		' Two parameters give "WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID]
		' = @fldTransactionID". Every criterion must hold; there is no OR form.
		If aryPredicates.Count > 0 Then
			strSQL &= " WHERE " & Join(aryPredicates.ToArray, " AND ")
		End If

		' Create the SqlCommand and SqlDataAdapter
		Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdCommand.CommandTimeout = 30
			' The caller's parameter objects are attached unchanged, so their Value and SqlDbType
			' (as set by the Param helpers below) decide how each value is sent.
			cmdCommand.Parameters.AddRange(aspParams)
			Using daAdapter As New SqlDataAdapter(cmdCommand)
				daAdapter.Fill(dsDataSet, "PalletStockDetails")
			End Using

		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table ""PalletStockDetails"": " & err.Message, err)
	End Try

End Sub

''' <summary>
''' Same filtering as Fill, plus an ORDER BY. The clause is appended only after the WHERE text,
''' because SQL requires that order.
''' </summary>
Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

	Try
		Dim strSQL As String
		Dim aryPredicates As New List(Of String)
		Dim spParam As SqlParameter

		' Build the SQL statement including parameters
		strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

		' An equality test against a DBNull value (for example from
		' ParamfldPalletStockDetailsCartonSold(Nothing)) evaluates to unknown under the default
		' ANSI_NULLS setting, so that criterion matches no rows.
		For Each spParam In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Equality predicate
			aryPredicates.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
		Next

		If aryPredicates.Count > 0 Then
			strSQL &= " WHERE " & Join(aryPredicates.ToArray, " AND ")
		End If

		' SafeOrderBy throws on anything but known columns with an optional ASC or DESC, so the
		' ORDER BY never carries free text.
		strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

		' Create the SqlCommand and SqlDataAdapter
		Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdCommand.CommandTimeout = 30
			cmdCommand.Parameters.AddRange(aspParams)
			Using daAdapter As New SqlDataAdapter(cmdCommand)
				daAdapter.Fill(dsDataSet, "PalletStockDetails")
			End Using

		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table ""PalletStockDetails"": " & err.Message, err)
	End Try

End Sub
#End Region

#Region " FillLike "

''' <summary>
''' Like Fill, except that string-valued parameters compare with LIKE. The caller puts any wildcards
''' in the value itself: "AB%" matches values starting with AB, while "AB" alone behaves like
''' equality.
''' </summary>
Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

	Try
		Dim strSQL As String
		Dim aryPredicates As New List(Of String)
		Dim spParam As SqlParameter

		' Build the SQL statement including parameters
		strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

		For Each spParam In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' The choice depends on the runtime type of Value. A Long or Date value, or a DBNull
			' one, falls through to the equality branch.
			If TypeOf spParam.Value Is String Then
				aryPredicates.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
			Else
				aryPredicates.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			End If
		Next

		If aryPredicates.Count > 0 Then
			strSQL &= " WHERE " & Join(aryPredicates.ToArray, " AND ")
		End If

		' Create the SqlCommand and SqlDataAdapter
		Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdCommand.CommandTimeout = 30
			cmdCommand.Parameters.AddRange(aspParams)
			Using daAdapter As New SqlDataAdapter(cmdCommand)
				daAdapter.Fill(dsDataSet, "PalletStockDetails")
			End Using
		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table ""PalletStockDetails"": " & err.Message, err)
	End Try

End Sub

''' <summary>
''' Combines the FillLike predicates with the validated ORDER BY appended after the WHERE clause.
''' </summary>
Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

	Try
		Dim strSQL As String
		Dim aryPredicates As New List(Of String)
		Dim spParam As SqlParameter

		' Build the SQL statement including parameters
		strSQL = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"

		For Each spParam In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' The table's own columns are numeric, Boolean or date, so string values here only
			' occur when the caller builds its own parameters.
			If TypeOf spParam.Value Is String Then
				aryPredicates.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
			Else
				aryPredicates.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			End If
		Next

		If aryPredicates.Count > 0 Then
			strSQL &= " WHERE " & Join(aryPredicates.ToArray, " AND ")
		End If

		strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

		' Create the SqlCommand and SqlDataAdapter
		Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdCommand.CommandTimeout = 30
			cmdCommand.Parameters.AddRange(aspParams)
			Using daAdapter As New SqlDataAdapter(cmdCommand)
				daAdapter.Fill(dsDataSet, "PalletStockDetails")
			End Using
		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table ""PalletStockDetails"": " & err.Message, err)
	End Try

End Sub
#End Region

#Region " Fill One Record"

''' <summary>
''' Reads the row matching all three of the ID, transaction ID and date/time values. The time part
''' must match the stored value exactly, or nothing is returned.
''' </summary>
Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		   ByVal lngfldPalletStockID As Long, lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date)

	' Create the SQL statement
	Try
		Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

		' Command enlisted in the caller's transaction, like the other Fill methods.
		Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdCommand.CommandTimeout = 30
			' AddWithValue infers the SQL type from the .NET value: Long maps to bigint and Date
			' to datetime.
			cmdCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
			cmdCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
			cmdCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

			Using daAdapter As New SqlDataAdapter(cmdCommand)
				daAdapter.Fill(dsDataSet, "PalletStockDetails")
			End Using
		End Using

	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table ""PalletStockDetails"": " & err.Message, err)
	End Try
End Sub
#End Region

''' <summary>
''' Checks a sort expression against the table's columns and returns it in a safe form.
''' </summary>
''' <param name="strOrderBy">Comma-separated columns, each optionally followed by ASC or DESC</param>
Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
	' The whitelist is exactly the four columns every SELECT in this class returns, so only those
	' can be sorted on.
	Dim aryAllowed() As String = {"fldPalletStockID", "fldTransactionID", "fldPalletStockDetailsCartonSold", "fldPalletStockDateTime"}
	Dim aryParts As New List(Of String)

	' Nothing is rejected explicitly. An empty or blank string fails below, because its single
	' item splits into zero words.
	If strOrderBy Is Nothing Then
		Throw New ApplicationException("Invalid sort order: (none)")
	End If

	' Example: "fldTransactionID desc, [fldPalletStockID]" is returned as "[fldTransactionID]
	' DESC, [fldPalletStockID]".
	For Each strItem As String In strOrderBy.Split(","c)
		' Only spaces separate words, and empty entries are dropped, so extra spaces are harmless.
		' Zero words, or more than a column and a direction, are refused.
		Dim aryWords() As String = strItem.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
		If aryWords.Length = 0 OrElse aryWords.Length > 2 Then
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If

		' Surrounding brackets are stripped before the whitelist check and added back below.
		' Bracketed and bare names are both accepted, and the output is always bracketed.
		Dim strColumn As String = aryWords(0).TrimStart("["c).TrimEnd("]"c)
		' The match ignores case, but the column is emitted as the caller spelled it. SQL Server
		' resolves the name under the database collation.
		If Not aryAllowed.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If

		Dim strDirection As String = ""
		If aryWords.Length = 2 Then
			' Only ASC or DESC, in any case, are accepted as the second word. They are normalised
			' to upper case; with no direction the server defaults to ascending.
			If String.Equals(aryWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(aryWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
				strDirection = " " & aryWords(1).ToUpperInvariant()
			Else
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		End If

		aryParts.Add("[" & strColumn & "]" & strDirection)
	Next

	' An error message quotes the whole original sort string, not just the item that failed.
	Return Join(aryParts.ToArray, ", ")
End Function

#End Region

#Region " Delete Methods "

#Region " Delete One Record"

''' <summary>
''' Opens its own connection and runs outside any caller transaction. The delete takes effect at
''' once and a caller's rollback cannot undo it.
''' </summary>
Friend Shared Sub Delete(ByVal lngfldPalletStockID As Long, lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date)

	Try
		Dim strSQL As String = "DELETE FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
		Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
			cnConnection.Open()

			Using cmdCommand As New SqlCommand(strSQL, cnConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
				cmdCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
				cmdCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

				' Deletes every row matching all three values. No row count is returned, so a call
				' that matches nothing looks the same as one that succeeds.
				cmdCommand.ExecuteNonQuery()
			End Using
			cnConnection.Close()
		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Delete: Error deleting data from table ""PalletStockDetails"": " & err.Message, err)
	End Try

End Sub
#End Region

#Region " Delete without Transactions "

''' <summary>
''' Delete data from DataTable based on selection criteria.
''' </summary>
''' <param name="aspParams">Selection criteria and parameters</param>
Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

	' With no parameters no WHERE clause is added and every row in PalletStockDetails is deleted.
	' Each parameter adds an equality test, as in Fill.
	Try

		Dim strSQL As String
		Dim aryPredicates As New List(Of String)
		Dim spParam As SqlParameter

		' Build the SQL statement including parameters
		strSQL = "DELETE FROM [PalletStockDetails]"
		' The connection opens before the parameter names are checked. A bad name still closes it,
		' because the exception leaves the Using block.
		Using cnCmdCommand As New SqlConnection(Connection.PcsConnectionString)
			cnCmdCommand.Open()

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Equality predicate
				aryPredicates.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If aryPredicates.Count > 0 Then
				strSQL &= " WHERE " & Join(aryPredicates.ToArray, " AND ")
			End If

			' Create the SqlCommand
			Using cmdCommand As New SqlCommand(strSQL, cnCmdCommand)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				' Runs in autocommit mode on its own connection, so the delete is committed as
				' soon as this returns.
				cmdCommand.ExecuteNonQuery()
			End Using
			cnCmdCommand.Close()
		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Delete: Error deleting data from table ""PalletStockDetails"": " & err.Message, err)
	End Try

End Sub
#End Region

#Region " Delete with Transactions "

' /---------------------------------------------------------------------
' /
' / clsDbPalletStockDetails.Delete Method
' / Delete Method for table "clsDbPalletStockDetails"
' /
' /---------------------------------------------------------------------
Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldPalletStockID As Long, lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date)

	' Uses the caller's connection, which must already be open. No transaction is set, so this
	' overload cannot be used on a connection with a pending local transaction.
	Try
		Dim strSQL As String = "DELETE FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
		Using cmdCommand As New SqlCommand(strSQL, scConnection)
			cmdCommand.CommandTimeout = 30
			cmdCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
			cmdCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
			cmdCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

			cmdCommand.ExecuteNonQuery()
		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Delete: Error deleting data from table ""PalletStockDetails"": " & err.Message, err)
	End Try

End Sub

''' <summary>
''' Delete data from DataTable based on selection criteria.
''' </summary>
''' <param name="aspParams">Selection criteria and parameters</param>
Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

	' Same predicate building as the parameter Delete above, on the caller's open connection. An
	' empty parameter list deletes the whole table.
	Try

		Dim strSQL As String
		Dim aryPredicates As New List(Of String)
		Dim spParam As SqlParameter

		' Build the SQL statement including parameters
		strSQL = "DELETE FROM [PalletStockDetails]"

		For Each spParam In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Equality predicate
			aryPredicates.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
		Next

		If aryPredicates.Count > 0 Then
			strSQL &= " WHERE " & Join(aryPredicates.ToArray, " AND ")
		End If

		' Create the SqlCommand
		Using cmdCommand As New SqlCommand(strSQL, scConnection)
			cmdCommand.CommandTimeout = 30
			cmdCommand.Parameters.AddRange(aspParams)
			cmdCommand.ExecuteNonQuery()
		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Delete: Error deleting data from table ""PalletStockDetails"": " & err.Message, err)
	End Try

End Sub

''' <summary>
''' Delete a single record by its key.
''' </summary>
Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletStockID As Long, lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date)

	' Runs inside the caller's transaction, so the removal stays pending until the caller commits
	' and is undone by a rollback.
	Try
		Dim strSQL As String = "DELETE FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

		Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdCommand.CommandTimeout = 30
			cmdCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
			cmdCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
			cmdCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

			cmdCommand.ExecuteNonQuery()
		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Delete: Error deleting data from table ""PalletStockDetails"": " & err.Message, err)
	End Try
End Sub

''' <summary>
''' Delete data from DataTable based on selection criteria.
''' </summary>
''' <param name="aspParams">Selection criteria and parameters</param>
Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

	' Transactional form of the criteria delete. Again, no parameters means every row goes, though
	' the transaction still lets the caller roll that back.
	Try
		Dim strSQL As String
		Dim aryPredicates As New List(Of String)
		Dim spParam As SqlParameter

		' Build the SQL statement including parameters
		strSQL = "DELETE FROM [PalletStockDetails]"

		For Each spParam In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Equality predicate
			aryPredicates.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
		Next

		If aryPredicates.Count > 0 Then
			strSQL &= " WHERE " & Join(aryPredicates.ToArray, " AND ")
		End If

		' Create the SqlCommand
		Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdCommand.CommandTimeout = 30
			cmdCommand.Parameters.AddRange(aspParams)
			cmdCommand.ExecuteNonQuery()
		End Using
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.Delete: Error deleting data from table ""PalletStockDetails"": " & err.Message, err)
	End Try
End Sub
#End Region

#End Region

#Region " LookupDataSetFromTable Methods "

''' <summary>
''' Filters a DataTable to select a single DataRow matching the specified parameters.
''' </summary>
''' <param name="dtTable">DataTable to filter</param>
''' <param name="aspParams">Selection criteria and parameters</param>
''' <returns>clsDrPalletStockDetails if found; Nothing otherwise</returns>
Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbPalletStockDetails.clsDtPalletStockDetails, ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStockDetails.clsDrPalletStockDetails

	' Builds a DataTable.Select filter expression in memory; no query is sent to the server.
	' Column names are written without brackets, and values are embedded as literals in the
	' expression syntax.
	Dim aryPredicates As New List(Of String)

	Try
		Dim spParam As SqlParameter
		Dim drDataRows() As clsDbPalletStockDetails.clsDrPalletStockDetails

		' Branch order matters. Strings are tested before IsNumeric, so "42" stays the quoted
		' literal '42'. Boolean and Date are tested before IsNumeric too, so each is formatted by
		' its own rule.
		For Each spParam In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Equality predicate
			If TypeOf spParam.Value Is String Then
				' Quotes are doubled for the filter syntax: a value O'Neil becomes 'O''Neil'.
				aryPredicates.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
			ElseIf TypeOf spParam.Value Is Boolean Then
				' Concatenating a Boolean yields True or False, which the Select syntax accepts as
				' Boolean literals.
				aryPredicates.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
			ElseIf TypeOf spParam.Value Is Date Then
				' Invariant culture with a fixed MM/dd/yyyy pattern inside # delimiters, which is
				' the date form the filter parser reads. Seven fraction digits keep full tick
				' precision for the comparison.
				aryPredicates.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
			ElseIf IsNumeric(spParam.Value) Then
				' Invariant formatting keeps a '.' decimal separator whatever the thread culture.
				' For example, ID 12 becomes "fldPalletStockID = 12".
				aryPredicates.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
			ElseIf TypeOf spParam.Value Is Guid Then
				aryPredicates.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
			Else
				' DBNull values and other types end here and throw. A value of Nothing makes
				' GetType fail here as well, so it too surfaces as the wrapped exception below.
				Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
			End If
		Next

		' With no parameters the filter is an empty string, and Select returns every row.
		drDataRows = dtTable.Select(String.Join(" AND ", aryPredicates.ToArray))

		' No match returns Nothing rather than throwing. With several matches only the first row
		' Select returns is used.
		If drDataRows Is Nothing OrElse drDataRows.Length = 0 Then
			Return Nothing
		Else
			Return drDataRows(0)
		End If
	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.LookupDataRowFromTable: Error filtering data in table ""PalletStockDetails"": " & err.Message, err)
	End Try
End Function


''' <summary>
''' Filters a DataTable to select records matching the specified parameters.
''' </summary>
''' <param name="dtTable">DataTable to filter</param>
''' <param name="aspParams">Selection criteria and parameters</param>
''' <returns>DataTable containing selected records.</returns>
Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbPalletStockDetails.clsDtPalletStockDetails, ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStockDetails.clsDtPalletStockDetails

	' Same filter building as LookupDataRowFromTable, but every matching row is returned rather
	' than only the first.
	Dim aryPredicates As New List(Of String)
	Dim dtTemp As clsDbPalletStockDetails.clsDtPalletStockDetails

	Try
		' A fresh typed table receives the copies, so the result has the same columns as the
		' source.
		dtTemp = New clsDbPalletStockDetails.clsDtPalletStockDetails
		Dim spParam As SqlParameter
		Dim drDataRows() As clsDbPalletStockDetails.clsDrPalletStockDetails
		Dim drDataRow As clsDbPalletStockDetails.clsDrPalletStockDetails

		For Each spParam In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Equality predicate
			If TypeOf spParam.Value Is String Then
				aryPredicates.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
			ElseIf TypeOf spParam.Value Is Boolean Then
				aryPredicates.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
			ElseIf TypeOf spParam.Value Is Date Then
				aryPredicates.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
			ElseIf IsNumeric(spParam.Value) Then
				aryPredicates.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
			ElseIf TypeOf spParam.Value Is Guid Then
				aryPredicates.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
			Else
				Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
			End If
		Next

		drDataRows = dtTable.Select(String.Join(" AND ", aryPredicates.ToArray))

		If drDataRows IsNot Nothing Then
			For Each drDataRow In drDataRows
				' ImportRow copies each row's values and row state into dtTemp. Later edits to the
				' returned table leave the rows in dtTable untouched.
				dtTemp.ImportRow(drDataRow)
			Next
		End If

	Catch err As System.Threading.ThreadAbortException
		Throw
	Catch err As Exception
		Throw New ApplicationException("clsDbPalletStockDetails.LookupDataTableFromTable: Error filtering data in table ""PalletStockDetails"": " & err.Message, err)
	End Try

	' Reached only on success, since every error path throws. If nothing matches, an empty table
	' is returned.
	Return dtTemp

End Function
#End Region

#Region " Parameter Helper Functions "

''' <summary>
''' The parameter name is the column name prefixed with '@', which is what the Fill, Delete and
''' Lookup methods need to derive their predicates. The type is set explicitly as BigInt rather than
''' inferred.
''' </summary>
Friend Shared Function ParamfldPalletStockID(ByVal lngfldPalletStockID As Long) As SqlParameter
	Dim spParam As New SqlParameter()
	spParam.ParameterName = "@fldPalletStockID"
	spParam.SqlDbType = SqlDbType.BigInt
	spParam.Value = lngfldPalletStockID
	Return spParam
End Function

Friend Shared Function ParamfldTransactionID(ByVal lngfldTransactionID As Long) As SqlParameter
	Dim spParam As New SqlParameter()
	spParam.ParameterName = "@fldTransactionID"
	spParam.SqlDbType = SqlDbType.BigInt
	spParam.Value = lngfldTransactionID
	Return spParam
End Function

''' <summary>
''' Takes a Nullable Boolean so a missing value can be sent as SQL NULL.
''' </summary>
Friend Shared Function ParamfldPalletStockDetailsCartonSold(ByVal blnfldPalletStockDetailsCartonSold As Nullable(Of Boolean)) As SqlParameter
	Dim spParam As New SqlParameter()
	spParam.ParameterName = "@fldPalletStockDetailsCartonSold"
	spParam.SqlDbType = SqlDbType.Bit
	' No value becomes DBNull. Fill and Delete then compare with = and match no rows, and the
	' Lookup functions reject it with their unsupported-type exception.
	If Not blnfldPalletStockDetailsCartonSold.HasValue Then
		spParam.Value = System.DBNull.Value
	Else
		spParam.Value = blnfldPalletStockDetailsCartonSold
	End If
	Return spParam
End Function

''' <summary>
''' SqlDbType.DateTime sends the value at SQL datetime precision, so time parts finer than that are
''' rounded before the comparison.
''' </summary>
Friend Shared Function ParamfldPalletStockDateTime(ByVal dtfldPalletStockDateTime As Date) As SqlParameter
	Dim spParam As New SqlParameter()
	spParam.ParameterName = "@fldPalletStockDateTime"
	spParam.SqlDbType = SqlDbType.DateTime
	spParam.Value = dtfldPalletStockDateTime
	Return spParam
End Function
#End Region

End Class
