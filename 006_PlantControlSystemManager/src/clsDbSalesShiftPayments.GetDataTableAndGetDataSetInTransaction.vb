' Reads rows of the SalesShiftPayments table through a connection and transaction supplied by the
' caller, and returns them as a typed DataTable or as a typed DataSet. Every method builds the
' same six-column SELECT, may add a WHERE clause and an ORDER BY term, binds its parameters, and
' fills the result through a SqlDataAdapter. The filter takes one of three forms: none, the fixed
' pair of ID columns, or one clause per SqlParameter whose name without its '@' serves as the
' column name. The caller owns the connection and the transaction, and no method here commits,
' rolls back or disposes either.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesShiftPayments

#Region "Methods"

	'*************** Get methods that return a DataTable ****************

	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtSalesShiftPayments

		' Returns every row of the table, in no guaranteed order. If the table is empty, the
		' result is an empty but fully typed table.
		Try

			Dim strSqlCommandText As String
			' The six columns are listed explicitly so the adapter fills columns whose names match
			' the typed table. Columns added to the database later are not read until they are
			' added here.
			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			' The transaction must belong to scConnection. SqlCommand refuses to execute when the
			' connection has a pending local transaction and the command is not enlisted in it.
			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				' The timeout is in seconds. A query still running after 30 seconds raises a
				' SqlException, which the general Catch below wraps.
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dtbSalesShiftPayments As New clsDtSalesShiftPayments
					' Fill maps result columns by name onto the typed table and appends the rows.
					' It runs inside the caller's transaction, so it sees that transaction's
					' uncommitted changes.
					sdaAdapter.Fill(dtbSalesShiftPayments)

					' The Using blocks dispose the adapter and command on the way out of Return.
					' The filled table does not depend on either of them and stays valid.
					Return dtbSalesShiftPayments
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged instead of falling into the general Catch. This
			' keeps an abort from being turned into an ApplicationException.
			Throw

		Catch ex As Exception
			' The original exception, for example a SqlException, is kept as InnerException.
			' Callers that need the error number must inspect it there.
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' strOrderBy is appended as raw SQL text after ORDER BY, e.g. "[fldPaymentID] DESC". An
	''' empty value leaves the rows unsorted. A malformed value makes the query fail, and that
	''' failure surfaces as the wrapped exception below.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtSalesShiftPayments

		' This is the same read as the unfiltered GetDataTable. The only difference is the ORDER
		' BY term appended at the end of the statement.
		Try

			Dim strSqlCommandText As String
			' The ORDER BY keyword is always written here, and OrderByTerm supplies only the text
			' that follows it.
			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dtbSalesShiftPayments As New clsDtSalesShiftPayments
					sdaAdapter.Fill(dtbSalesShiftPayments)

					Return dtbSalesShiftPayments
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The wrapped message carries the same GetDataTable prefix as the unsorted variant, so
			' only the inner exception and stack trace show which overload failed.
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesShiftPayments

		' Builds one equality test per supplied parameter and joins the tests with AND. For
		' example, @fldSalesShiftID = 7 and @fldPaymentID = 2 give "WHERE [fldSalesShiftID] =
		' @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID".
		Try

			Dim listParts As New List(Of String)
			Dim strSqlCommandText As String
			Dim aspParam As SqlParameter

			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			' An empty parameter array produces no WHERE clause, so every row is returned. A
			' Nothing array or a Nothing element raises NullReferenceException here, which is then
			' wrapped below.
			For Each aspParam In aspParams

				' Only the first character is checked. The ApplicationException thrown here is
				' caught by the general Catch of the same Try, so it reaches the caller wrapped
				' inside a second ApplicationException.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Trim removes '@' from both ends of the name, so "@fldPaymentID" becomes the
				' column [fldPaymentID]. Each parameter name must therefore match a column name of
				' SalesShiftPayments exactly.
				listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)

			Next

			' Without this check, an empty list would leave a dangling "WHERE" and make the
			' statement invalid.
			If listParts.Count > 0 Then
				strSqlCommandText &= " WHERE " & Join(listParts.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The same parameter objects are bound, so their names line up with the
				' placeholders built above. SqlParameterCollection rejects a parameter that
				' already belongs to another command, so these objects cannot be reused in a
				' second call.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dtbSalesShiftPayments As New clsDtSalesShiftPayments
					' A filter that matches nothing yields an empty typed table, not Nothing.
					sdaAdapter.Fill(dtbSalesShiftPayments)

					Return dtbSalesShiftPayments
				End Using

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Every failure is wrapped here, including a missing '@' and a bad column name coming
			' back from the server.
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesShiftPayments

		' Combines the parameter filter with a sort. The order of steps matters because SQL
		' requires the WHERE clause to come before ORDER BY.
		Try

			Dim listParts As New List(Of String)
			Dim strSqlCommandText As String
			Dim aspParam As SqlParameter

			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)

			Next

			If listParts.Count > 0 Then
				strSqlCommandText &= " WHERE " & Join(listParts.ToArray, " AND ")
			End If

			' This is appended only after the optional WHERE clause has been added, so the term
			' always ends the statement.
			strSqlCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The ORDER BY text is not parameterized. Only the filter values travel as
				' parameters.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dtbSalesShiftPayments As New clsDtSalesShiftPayments
					sdaAdapter.Fill(dtbSalesShiftPayments)

					Return dtbSalesShiftPayments
				End Using

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesShiftPayments

		' Works like the parameter filter, except that string-valued parameters are matched with
		' LIKE. This lets callers pass patterns such as "AB%" or "_1%".
		Try

			Dim listParts As New List(Of String)
			Dim strSqlCommandText As String
			Dim aspParam As SqlParameter

			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' The branch is chosen by the runtime type of Value, not by the parameter's
				' SqlDbType. A Long value of 5 gives "=", while a string "5%" gives LIKE.
				If TypeOf aspParam.Value Is String Then
					' A string without wildcard characters matches as plain equality under LIKE.
					' The characters '%', '_' and '[' inside a value act as pattern characters
					' unless the caller escapes them.
					listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					' Nothing and DBNull.Value are not strings, so they land here. "= NULL"
					' matches no rows while ANSI_NULLS is on.
					listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If

			Next

			' This method has no overload without parameters, so passing no parameters reaches
			' this point with an empty list and returns every row.
			If listParts.Count > 0 Then
				strSqlCommandText &= " WHERE " & Join(listParts.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Binding the parameters works the same way for LIKE and "=" clauses, because only
				' the comparison operator in the text differs.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dtbSalesShiftPayments As New clsDtSalesShiftPayments
					sdaAdapter.Fill(dtbSalesShiftPayments)

					Return dtbSalesShiftPayments
				End Using

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesShiftPayments

		' Builds the same LIKE-or-equals filter as GetDataTableLike, then appends the sort term
		' after it.
		Try

			Dim listParts As New List(Of String)
			Dim strSqlCommandText As String
			Dim aspParam As SqlParameter

			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' The same type test as in GetDataTableLike applies, so a parameter's operator
				' depends only on whether its value is a String.
				If TypeOf aspParam.Value Is String Then
					listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If

			Next

			If listParts.Count > 0 Then
				strSqlCommandText &= " WHERE " & Join(listParts.ToArray, " AND ")
			End If

			' The sort is added after the WHERE clause, so it orders only the rows that passed the
			' pattern filter.
			strSqlCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dtbSalesShiftPayments As New clsDtSalesShiftPayments
					sdaAdapter.Fill(dtbSalesShiftPayments)

					Return dtbSalesShiftPayments
				End Using

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long) As clsDtSalesShiftPayments

		' Filters on both ID columns at once. Both values must match, so the result holds only
		' rows for that shift and payment pair, or is empty if there are none.
		Try

			Dim strSqlCommandText As String
			' The placeholder names here are fixed and must match the AddWithValue names below.
			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long argument, so both IDs are sent as
				' bigint.
				scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
				scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dtbSalesShiftPayments As New clsDtSalesShiftPayments
					sdaAdapter.Fill(dtbSalesShiftPayments)

					' A missing pair is not an error. The caller receives an empty typed table and
					' must check Rows.Count.
					Return dtbSalesShiftPayments
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long) As clsDtSalesShiftPayments

		' This is the two-ID lookup with an ORDER BY term appended after the fixed WHERE clause.
		Try

			Dim strSqlCommandText As String
			' The sort text follows the fixed WHERE clause directly, in the position SQL requires.
			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
				scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dtbSalesShiftPayments As New clsDtSalesShiftPayments
					sdaAdapter.Fill(dtbSalesShiftPayments)

					Return dtbSalesShiftPayments
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
		End Try

	End Function


	'*************** Get methods that return a DataSet ****************

	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSalesShiftPayments

		' Returns all rows inside a typed DataSet instead of a bare table, for callers that need
		' the DataSet container.
		Try

			Dim strSqlCommandText As String
			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dsSalesShiftPayments As New clsDsSalesShiftPayments
					' The second argument names the DataTable that receives the rows. If the typed
					' DataSet already defines a table named SalesShiftPayments, the rows go into
					' it; otherwise Fill creates that table.
					sdaAdapter.Fill(dsSalesShiftPayments, "SalesShiftPayments")

					Return dsSalesShiftPayments
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The DataSet variants use the GetDataSet prefix in the wrapped message, which sets
			' them apart from the DataTable family.
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSalesShiftPayments

		' This is the full-table DataSet read with the sort term appended.
		Try

			Dim strSqlCommandText As String
			' The ORDER BY term fixes the order in which rows are added to the SalesShiftPayments
			' table of the DataSet.
			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dsSalesShiftPayments As New clsDsSalesShiftPayments
					sdaAdapter.Fill(dsSalesShiftPayments, "SalesShiftPayments")

					Return dsSalesShiftPayments
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

		' Applies the same parameter-to-column equality filter as the DataTable overload, but
		' returns the result inside the typed DataSet.
		Try

			Dim listParts As New List(Of String)
			Dim strSqlCommandText As String
			Dim aspParam As SqlParameter

			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Every parameter produces an "=" test here, even when its value is a string. Only
				' the Like variants switch to LIKE.
				listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)

			Next

			If listParts.Count > 0 Then
				strSqlCommandText &= " WHERE " & Join(listParts.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The rule above applies here too: these parameter objects end up bound to this
				' command and cannot be passed to another command afterwards.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dsSalesShiftPayments As New clsDsSalesShiftPayments
					sdaAdapter.Fill(dsSalesShiftPayments, "SalesShiftPayments")

					Return dsSalesShiftPayments
				End Using

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

		' Combines the parameter equality filter, the sort term and a DataSet result.
		Try

			Dim listParts As New List(Of String)
			Dim strSqlCommandText As String
			Dim aspParam As SqlParameter

			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)

			Next

			If listParts.Count > 0 Then
				strSqlCommandText &= " WHERE " & Join(listParts.ToArray, " AND ")
			End If

			' The sort term is appended after the WHERE clause is complete, whether or not any
			' parameters were given.
			strSqlCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dsSalesShiftPayments As New clsDsSalesShiftPayments
					sdaAdapter.Fill(dsSalesShiftPayments, "SalesShiftPayments")

					Return dsSalesShiftPayments
				End Using

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

		' Works like GetDataTableLike, but fills the typed DataSet's SalesShiftPayments table
		' instead of a standalone table.
		Try

			Dim listParts As New List(Of String)
			Dim strSqlCommandText As String
			Dim aspParam As SqlParameter

			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' A string value such as "%" turns its clause into a LIKE test that matches any
				' non-null value in that column.
				If TypeOf aspParam.Value Is String Then
					listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If

			Next

			If listParts.Count > 0 Then
				strSqlCommandText &= " WHERE " & Join(listParts.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dsSalesShiftPayments As New clsDsSalesShiftPayments
					sdaAdapter.Fill(dsSalesShiftPayments, "SalesShiftPayments")

					Return dsSalesShiftPayments
				End Using

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

		' This is the most general read: a LIKE-or-equals filter, an ORDER BY term and a DataSet
		' result, all within the caller's transaction.
		Try

			Dim listParts As New List(Of String)
			Dim strSqlCommandText As String
			Dim aspParam As SqlParameter

			strSqlCommandText = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' As in the other Like methods, the runtime type of the value decides between LIKE
				' and "=".
				If TypeOf aspParam.Value Is String Then
					listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					listParts.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If

			Next

			If listParts.Count > 0 Then
				strSqlCommandText &= " WHERE " & Join(listParts.ToArray, " AND ")
			End If

			' The sort term must follow the WHERE clause, so it is appended only after the filter
			' is complete.
			strSqlCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Dim dsSalesShiftPayments As New clsDsSalesShiftPayments
					sdaAdapter.Fill(dsSalesShiftPayments, "SalesShiftPayments")

					Return dsSalesShiftPayments
				End Using

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' As in every other method, a thread abort escapes unchanged and all other errors are
			' wrapped with the original kept as InnerException.
			Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)

		End Try

	End Function

#End Region

End Class
