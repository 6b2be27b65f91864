' Reads the DeliveryEventItemID, DeliveryEventID and ItemIdentifier columns of table
' DeliveryEventItems into table and dataset objects. The Get and GetRecord methods run on a
' connection and transaction the caller supplies and return a new table or dataset. The Fill
' methods open their own connection and add rows into a dataset the caller passes in. A filter is
' either a single DeliveryEventItemID or a SqlParameter list whose names, minus the '@', name the
' columns and are combined with AND; the Like variants compare String values with LIKE instead of
' =. Every sorting method checks its ORDER BY text with ValidOrderBy, and every failure except
' ThreadAbortException is rethrown as an ApplicationException naming the method group and the
' table.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEventItems

#Region "Public Methods"

	''' <summary>
	''' Builds a WHERE clause from aspParams, comparing String values with LIKE and all others with
	''' =. It then appends the ORDER BY text and fills a new table through the caller's connection
	''' and transaction. With no parameters every row comes back in the requested order. An empty or
	''' Nothing strOrderBy is rejected by ValidOrderBy, so this method always needs a sort.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)
			Dim dtDataTable As clsRalbetoDtDeliveryEventItems

			' The same three-column list appears in every query here; a column added to it must
			' also be added to every other method and to the astrColumns list in ValidOrderBy.
			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			' Each parameter name doubles as the column name. '@ItemIdentifier' with value 'AB%'
			' becomes '[ItemIdentifier] LIKE @ItemIdentifier', while '@DeliveryEventID' with value
			' 7 becomes '[DeliveryEventID] = @DeliveryEventID'. A name that is not a column of the
			' table is caught only by the server when the query runs.
			For Each aspParam In aspParams
				' Checked first because the text after the '@' becomes the column name. A name
				' without it throws here, and that exception is itself wrapped by the general
				' Catch below.
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
				End If
				' Only a String value switches to LIKE, so % and _ inside it act as pattern
				' characters. A number, date or DBNull value takes the = branch.
				If TypeOf aspParam.Value Is String Then
					' Trim removes '@' from both ends of the name, so '@DeliveryEventID' yields
					' the bracketed column '[DeliveryEventID]'.
					strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			' Clauses are joined with AND, so a row must satisfy every parameter; two parameters
			' give 'WHERE [A] = @A AND [B] LIKE @B'. Without parameters no WHERE is added and the
			' whole table is read.
			If (strWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			' ValidOrderBy throws for anything other than listed column names with an optional ASC
			' or DESC. It returns the text unchanged, so the caller's exact string is what goes
			' into the SQL.
			strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)

			' Passing stTransaction makes the read part of the caller's transaction, so it sees
			' that transaction's own uncommitted changes. The connection must be the one the
			' transaction belongs to. If a transaction is pending on the connection, passing
			' Nothing here makes the command fail.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' The timeout is in seconds: 15, against the SqlCommand default of 30.
				scCommand.CommandTimeout = 15
				' The same SqlParameter objects that produced the WHERE text are attached here, so
				' each '@name' placeholder binds to its own value.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dtDataTable = New clsRalbetoDtDeliveryEventItems

					' Fill adds one row per result row. When nothing matches, the new table is
					' returned empty rather than as Nothing.
					sdaDataAdapter.Fill(dtDataTable)

				End Using
			End Using

			Return dtDataTable

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The message prefix reads GetDataTable, shared with the other table-returning
			' methods, and the original exception is kept as InnerException.
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Reads the rows whose DeliveryEventItemID equals the given value into a new table, using the
	''' caller's connection and transaction. An ID with no row gives an empty table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryEventItemID As Integer) As clsRalbetoDtDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim dtDataTable As clsRalbetoDtDeliveryEventItems

			' The ID travels as a parameter rather than in the SQL text, so the statement text is
			' the same for every ID.
			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				' AddWithValue infers the SQL type from the Integer argument, so the value is sent
				' as an int.
				scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dtDataTable = New clsRalbetoDtDeliveryEventItems

					sdaDataAdapter.Fill(dtDataTable)

				End Using
			End Using

			Return dtDataTable

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Uses the same ID filter as GetDataTable, with strOrderBy checked by ValidOrderBy and placed
	''' after the WHERE clause. The sort affects the result only when more than one row shares the
	''' ID.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryEventItemID As Integer) As clsRalbetoDtDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim dtDataTable As clsRalbetoDtDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID ORDER BY " & ValidOrderBy(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dtDataTable = New clsRalbetoDtDeliveryEventItems

					sdaDataAdapter.Fill(dtDataTable)

				End Using
			End Using

			Return dtDataTable

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Reads the whole table, unsorted, into a new dataset through the caller's connection and
	''' transaction.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					' Naming the source table maps the result into the set's DeliveryEventItems
					' table. If the set has no table by that name, the adapter creates one.
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Reads the whole table into a new dataset, ordered by strOrderBy. The sort text is validated
	''' while the SQL string is built, before any command exists, so a rejected sort never reaches
	''' the server.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] ORDER BY " & ValidOrderBy(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim strWhere As New List(Of String)
			Dim aspParam As SqlParameter
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
				End If
				strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			' With an empty aspParams this returns the whole table, the same as the parameterless
			' GetDataSet.
			If (strWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' The values come only from these attached parameters, so this must be the same
				' array that built the WHERE text; a placeholder without its parameter would be
				' rejected by the server.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Applies the equality filter of the ParamArray GetDataSet, then the checked ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim strWhere As New List(Of String)
			Dim aspParam As SqlParameter
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
				End If
				strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If (strWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			' Appended after the optional WHERE so that ORDER BY always ends the statement.
			strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Builds its WHERE like GetDataTableLikeSort, using LIKE for String values and = for the rest.
	''' The result is unsorted and comes back as a new dataset rather than a table.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim strWhere As New List(Of String)
			Dim aspParam As SqlParameter
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
				End If
				If TypeOf aspParam.Value Is String Then
					strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If (strWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Dataset form of GetDataTableLikeSort: the mixed LIKE and = filter from aspParams, followed
	''' by the ORDER BY that ValidOrderBy has checked.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim strWhere As New List(Of String)
			Dim aspParam As SqlParameter
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
				End If
				If TypeOf aspParam.Value Is String Then
					strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If (strWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Reads the rows with the given DeliveryEventItemID into a new dataset. The query and result
	''' type match the ID overload of GetRecord; only the error prefix differs.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryEventItemID As Integer) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Returns a whole dataset even though it looks up one ID, running exactly the query of the ID
	''' overload of GetDataSet. Callers take the row from the set's DeliveryEventItems table, which
	''' is empty when the ID has no row.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryEventItemID As Integer) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetRecord: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Builds an equality filter from aspParams, as in the ParamArray GetDataSet. The result can
	''' hold any number of rows, and holds all of them when no parameters are given.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim strWhere As New List(Of String)
			Dim aspParam As SqlParameter
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
				End If
				strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If (strWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetRecord: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Uses LIKE for String values and = for the rest, as in GetDataSetLike, with the same result
	''' type and error prefix as the other GetRecord methods.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryEventItems

		' *************************************************************************************************
		'
		' Returns all records whose fields match the conditions supplied
		' It returns 0 records if no records found.
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim strWhere As New List(Of String)
			Dim aspParam As SqlParameter
			Dim dsDataSet As clsRalbetoDsDeliveryEventItems

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
				End If
				If TypeOf aspParam.Value Is String Then
					strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If (strWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					dsDataSet = New clsRalbetoDsDeliveryEventItems

					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

				End Using
			End Using

			Return dsDataSet

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.GetRecord: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Function

	''' <summary>
	''' Opens its own connection from Connection.RalbetoConnectionString, so it runs outside any
	''' caller's transaction and, under the default isolation level, does not see that transaction's
	''' uncommitted changes. Rows are added to whatever dsDataSet already holds. Where the table has
	''' a primary key, rows with a matching key are updated instead.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		' *************************************************************************************************
		'
		' Fills all records in the table to the given dataset
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				' The connection is opened here and is closed by the Using block even if Fill
				' throws.
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)

						' Fill appends to the existing table. On a table without a primary key, a
						' second call doubles the rows: five rows in the database give ten rows in
						' the set.
						sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Any failure, whether opening the connection or running the query, surfaces as an
			' ApplicationException with the Fill prefix.
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Sub

	''' <summary>
	''' Reads the whole table through its own connection into the caller's dataset, ordered by the
	''' checked strOrderBy. Unlike the other sorted methods, the dataset comes first in the
	''' parameter list. Rows added by this call follow the sort and come after any rows the table
	''' already held.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		' *************************************************************************************************
		'
		' Fills all records in the table to the given dataset
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] ORDER BY " & ValidOrderBy(strOrderBy)

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)

						sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Sub

	''' <summary>
	''' Builds an equality filter from aspParams, as in the ParamArray GetDataSet, and runs it on a
	''' fresh connection from Connection.RalbetoConnectionString, adding the rows into dsDataSet.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' *************************************************************************************************
		'
		' Fills all records in the table to the given dataset
		'
		' *************************************************************************************************
		Try

			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName))
				End If
				strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If (strWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' The WHERE text is complete before this point, so a parameter name rejected above
			' never opens a connection.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)

						sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch tae As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex))

		End Try

	End Sub

#End Region

#Region "Private Methods"

	''' <summary>
	''' Validates a comma-separated sort list and returns it unchanged. Each item must be one column
	''' name from astrColumns, matched without regard to case and optionally bracketed, optionally
	''' followed by ASC or DESC. Anything else throws.
	''' </summary>
	Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String

		' *************************************************************************************************
		'
		' Accepts only the table's columns, each optionally followed by ASC or DESC
		'
		' *************************************************************************************************
		Dim astrColumns() As String = {"DeliveryEventItemID", "DeliveryEventID", "ItemIdentifier"}

		' If() turns Nothing into an empty string, which splits into one empty item with no words
		' and so throws; an empty or missing sort is never accepted. A trailing comma, as in
		' 'ItemIdentifier,', also leaves an empty item and throws.
		For Each strPart As String In If(strOrderBy, "").Split(","c)
			' Removing empty entries lets ' ItemIdentifier   DESC ' count as exactly two words
			' despite the extra spaces.
			Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			' Brackets are removed before the lookup, so '[DeliveryEventID]' and 'deliveryeventid'
			' both pass. Three words, such as 'ItemIdentifier DESC X', fail the count check.
			Dim blnValid As Boolean = (astrWords.Length = 1 OrElse astrWords.Length = 2) AndAlso
				astrColumns.Contains(astrWords(0).TrimStart("["c).TrimEnd("]"c), StringComparer.OrdinalIgnoreCase)
			If blnValid AndAlso astrWords.Length = 2 Then
				' The direction word is compared without regard to case: 'desc' passes, but
				' 'DESCENDING' does not.
				blnValid = astrWords(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) OrElse astrWords(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)
			End If
			If Not blnValid Then
				' The message carries the whole original text, not just the failing item. Each
				' calling method wraps this exception in its own ApplicationException.
				Throw (New ApplicationException("Invalid sort order: " & strOrderBy))
			End If
		Next

		' Worked case: 'ItemIdentifier DESC, [DeliveryEventID]' splits into 'ItemIdentifier DESC'
		' (two words with a valid direction) and ' [DeliveryEventID]' (one bracketed column). The
		' string is returned exactly as given and appended after ORDER BY.
		Return strOrderBy

	End Function

#End Region

End Class
