' Loads rows of the PosPaymentsTransaction table into a caller's DataSet, always into a DataTable
' named "PosPaymentsTransaction" and always with the same thirteen columns, so every overload
' yields the same table shape. The overloads differ in four ways: whether they open their own
' connection from modGlobals.Connection.PcsConnectionString or use the caller's connection,
' whether they run inside the caller's SqlTransaction, how rows are filtered, and whether an ORDER
' BY is appended after IsSafeOrderBy accepts it. Rows can be unfiltered, matched by
' TransactionGuid, matched by equality on named parameters, or matched with LIKE for string
' parameters. Every method wraps failures, except thread aborts, in an ApplicationException that
' keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

#Region "Fill methods"

	'----------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter)

		' Opens its own connection and builds a WHERE clause from the parameters, comparing string
		' values with LIKE and all other values with equality, then sorts by the caller's
		' expression. With no parameters the whole table comes back in sort order.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			' Holds one condition per parameter; they are joined with AND below, so a row must
			' satisfy every condition to be returned.
			Dim aWhereClause As New List(Of String)

			' The column list is the same in every overload, so a table filled by one method can
			' be filled again by another without schema differences.
			strSQL = "SELECT " & _
				"[TransactionGuid], " & _
				"[TransactionSaleID], " & _
				"[TransactionPaymentID], " & _
				"[TransactionAmount], " & _
				"[TransactionAmount2], " & _
				"[TransactonReceipt], " & _
				"[TransactionRef], " & _
				"[TransactionAuthNo], " & _
				"[TransactionTimestamp], " & _
				"[TransactionReversed], " & _
				"[TransactionReversal], " & _
				"[TransactionReversalOf], " & _
				"[TransactionAmountRounded] " & _
				"FROM [PosPaymentsTransaction]"

			' Append criteria to SQL string
			For Each spParam In aspParams
				' The column name is derived from the parameter name, so the leading '@' is needed
				' both to strip it and for SQL Server to read the name as a parameter. This
				' exception is caught below and wrapped, so callers see it as the inner exception.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only the runtime type of Value picks the operator. A String gets LIKE, so the
				' caller supplies any wildcards: "AB%" matches every value starting with AB, and a
				' string without wildcards behaves like equality. Numbers, Guids, dates and DBNull
				' take the equality branch. Under default ANSI null handling, an equality test
				' against DBNull matches no row.
				If TypeOf spParam.Value Is String Then
					' Trim removes '@' from both ends, so "@TransactionRef" becomes
					' "[TransactionRef]" and the condition reads "[TransactionRef] LIKE
					' @TransactionRef".
					aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' For example, parameters @TransactionSaleID = 5 and @TransactionRef = "AB%" yield
			' "FROM [PosPaymentsTransaction] WHERE [TransactionSaleID] = @TransactionSaleID AND
			' [TransactionRef] LIKE @TransactionRef". With no parameters, no WHERE is appended.
			If aWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
			' The sort expression is concatenated into the SQL text rather than passed as a
			' parameter, so it is checked first. The check runs before the connection is opened,
			' so a rejected expression never reaches the database. A Nothing expression is
			' rejected as well, so this overload always needs a sort.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL &= " ORDER BY " & strOrderBy

			' The connection is created, opened and disposed within this call, so no caller
			' transaction can apply to this query.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
		
				Using scCommand As New SqlCommand(strSQL, scConnection)
					' Query timeout in seconds; every overload uses the same value.
					scCommand.CommandTimeout = 30
					' The caller's SqlParameter objects are attached to this command as they are,
					' so their names must match the placeholders built above. An instance that
					' already belongs to another command's parameter collection cannot be added
					' here.
					scCommand.Parameters.AddRange(aspParams)
					
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						' Fill appends to an existing "PosPaymentsTransaction" table or creates
						' it. If that table has a primary key, rows with matching keys are
						' refreshed; otherwise repeated calls add duplicate rows.
						sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
					End Using
				End Using
				
				scConnection.Close()
			End Using
			
		Catch exSqlException As ThreadAbortException
			' Thread aborts are rethrown unchanged, so they do not turn into an ordinary
			' ApplicationException.
			Throw
		Catch exException As Exception
			' Every overload uses this same message prefix, so the text alone does not show which
			' overload failed; the inner exception keeps the original SQL or validation error.
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try

	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal guidTransactionGuid As System.Guid)
	
		' Loads the row whose TransactionGuid equals the given value, using its own connection. If
		' no row matches, the target table gets no new rows but is still created if absent.
		Try
			Dim strSQL As String
			
			' Filters on the key column through a parameter, so the Guid value never enters the
			' SQL text.
			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction] " & _
					"WHERE [TransactionGuid] = @TransactionGuid"
					
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
		
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers the parameter type from the Guid passed in, which
					' matches the placeholder in the WHERE clause.
					scCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
					
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
					End Using
				End Using
				
				' Close is called explicitly, although leaving the Using block would also release
				' the connection.
				scConnection.Close()
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal guidTransactionGuid As System.Guid)

		Try
			Dim strSQL As String
			
			' Here the sort is validated before the SQL is built. A rejection is wrapped by the
			' catch below in the same way as a query error.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction] " & _
					"WHERE [TransactionGuid] = @TransactionGuid " & _
					"ORDER BY " & strOrderBy
					
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
		
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' This is the same parameter as in the unsorted Guid lookup; the ORDER BY only
					' changes the result if more than one row shares the Guid.
					scCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
					
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
					End Using
				End Using
				
				scConnection.Close()
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
	
		' Reads the whole table through a connection that the caller owns and must dispose.
		Try
			Dim strSQL As String
			
			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction]"
					
			' Only the command and adapter are disposed here; the connection stays with the
			' caller.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' If the connection is closed, SqlDataAdapter.Fill opens it and closes it
					' again afterwards. If it is already open, it is left open, so a caller can
					' run several fills on one open connection.
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try
			Dim strSQL As String
			
			' Works like the unsorted whole-table overload, but adds a validated ORDER BY; the
			' check runs before the caller's connection is used.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction] " & _
					"ORDER BY " & strOrderBy
					
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
	
		' Filters on the caller's connection using equality for every parameter, whatever its
		' type.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aWhereClause As New List(Of String)

			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction]"

			' Append criteria to SQL string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' This overload does not check the value's type, so a string value is compared
				' with '=' and any '%' or '_' in it is matched literally, not as a wildcard.
				aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' With no parameters the query returns the whole table, the same as the two-argument
			' overload.
			If aWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' The parameters are added after the SQL text is final, so each placeholder built
				' in the loop has its source parameter on the command.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aWhereClause As New List(Of String)
			
			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction]"

			' Append criteria to SQL string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
			' Here validation follows the WHERE clause, but both happen before the command touches
			' the connection, so a bad sort never runs a query.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			' ORDER BY has to follow WHERE in the SQL text, so it is appended last.
			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try

	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aWhereClause As New List(Of String)

			strSQL = "SELECT " & _
				"[TransactionGuid], " & _
				"[TransactionSaleID], " & _
				"[TransactionPaymentID], " & _
				"[TransactionAmount], " & _
				"[TransactionAmount2], " & _
				"[TransactonReceipt], " & _
				"[TransactionRef], " & _
				"[TransactionAuthNo], " & _
				"[TransactionTimestamp], " & _
				"[TransactionReversed], " & _
				"[TransactionReversal], " & _
				"[TransactionReversalOf], " & _
				"[TransactionAmountRounded] " & _
				"FROM [PosPaymentsTransaction]"

			' Append criteria to SQL string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Uses the same operator choice as FillLikeSort: strings use LIKE with
				' caller-supplied wildcards, and other values use equality.
				If TypeOf spParam.Value Is String Then
					aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' The conditions are joined with AND; an empty parameter list leaves the query
			' unfiltered.
			If aWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using

		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try

	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aWhereClause As New List(Of String)

			strSQL = "SELECT " & _
				"[TransactionGuid], " & _
				"[TransactionSaleID], " & _
				"[TransactionPaymentID], " & _
				"[TransactionAmount], " & _
				"[TransactionAmount2], " & _
				"[TransactonReceipt], " & _
				"[TransactionRef], " & _
				"[TransactionAuthNo], " & _
				"[TransactionTimestamp], " & _
				"[TransactionReversed], " & _
				"[TransactionReversal], " & _
				"[TransactionReversalOf], " & _
				"[TransactionAmountRounded] " & _
				"FROM [PosPaymentsTransaction]"

			' Append criteria to SQL string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Combines the string LIKE filtering with sorting on the caller's connection; the
				' connection's open or closed state is handled by the adapter as in the other
				' caller-connection overloads.
				If TypeOf spParam.Value Is String Then
					aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If aWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
			' The WHERE clause is already in place, so the ORDER BY is appended after it once the
			' expression passes the check.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using

		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try

	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal guidTransactionGuid As System.Guid)
	
		Try
			Dim strSQL As String
			
			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction] " & _
					"WHERE [TransactionGuid] = @TransactionGuid"
					
			' Performs the Guid lookup on the caller's connection; the adapter opens and closes
			' that connection only if it was closed on entry.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' This is the only parameter, so the result is at most the rows sharing this
				' TransactionGuid.
				scCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
				
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidTransactionGuid As System.Guid)

		Try
			Dim strSQL As String
			
			' The sort is checked before the SQL string exists, so a rejected expression never
			' reaches the command.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction] " & _
					"WHERE [TransactionGuid] = @TransactionGuid " & _
					"ORDER BY " & strOrderBy
					
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
				
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
	
		Try
			Dim strSQL As String
			
			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction]"
					
			' Passing the transaction enlists the command in it. SqlClient refuses to run a
			' command without its Transaction set on a connection that has a pending local
			' transaction, so the connection-only overloads cannot be used in that state. The
			' query runs in the same session, so it sees that transaction's uncommitted changes.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' The transaction is neither committed nor rolled back here; its lifetime
					' stays with the caller.
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			Dim strSQL As String
			
			' As in the other sorted overloads, a rejected expression is wrapped by the catch
			' below, and the transaction is left untouched.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction] " & _
					"ORDER BY " & strOrderBy
					
			' The command joins the caller's transaction, so the sorted read runs in the same
			' session and under the same locks as the caller's other work in it.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
	
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aWhereClause As New List(Of String)

			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction]"

			' Append criteria to SQL string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Every condition uses equality, so string values are matched exactly within the
				' transaction.
				aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
					
			' Both the built WHERE clause and the caller's transaction apply to this command.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

	'----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aWhereClause As New List(Of String)

			strSQL = "SELECT " & _
						"[TransactionGuid], " & _
						"[TransactionSaleID], " & _
						"[TransactionPaymentID], " & _
						"[TransactionAmount], " & _
						"[TransactionAmount2], " & _
						"[TransactonReceipt], " & _
						"[TransactionRef], " & _
						"[TransactionAuthNo], " & _
						"[TransactionTimestamp], " & _
						"[TransactionReversed], " & _
						"[TransactionReversal], " & _
						"[TransactionReversalOf], " & _
						"[TransactionAmountRounded] " & _
					"FROM [PosPaymentsTransaction]"

			' Append criteria to SQL string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
			' The sort is validated after the WHERE clause is built but before any statement runs
			' in the caller's transaction.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL &= " ORDER BY " & strOrderBy

			' The fully built SQL, with WHERE and ORDER BY, runs inside the caller's transaction.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
				End Using
			End Using
			
		Catch exSqlException As ThreadAbortException
			Throw
		Catch exException As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & exException.Message, exException)
		End Try
		
	End Sub

#End Region

	'----------------------------------------------------------------------------
	' Sort expressions may only hold column names, brackets, dots, commas and spaces
	Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
		' Returns False for Nothing before the regex runs, because Regex.IsMatch throws
		' ArgumentNullException on a null input. Otherwise the result depends only on whether
		' SortListPattern matches the expression.
		Return strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, SortListPattern)
	End Function

End Class
