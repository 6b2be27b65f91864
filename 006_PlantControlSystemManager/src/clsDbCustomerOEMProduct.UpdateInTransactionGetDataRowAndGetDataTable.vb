' Reads and updates rows of the CustomerOEMProduct table. Update runs inside a transaction the
' caller supplies, and the read methods return either the first matching row or a whole filled
' typed table. Filtering methods turn each SqlParameter's name, minus its leading '@', into a
' column name, so "@fldProductCode" filters [fldProductCode] and its value is sent as that same
' parameter. The Like variants compare string values with LIKE and all other values with '='. The
' Sort variants check the order text against SortListOrBlankPattern and put OrderByTerm's result
' after ORDER BY.
Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbCustomerOEMProduct

#Region " Table Update Methods "

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Updates records in the database.
	''' </summary>
	''' 
	''' <param name="scConnection">SqlConnection that transaction has been started on</param>
	''' <param name="stTransaction">Started transaction</param>
	''' <param name="aspParams">SqlParameter() to use in query (names must match field names)</param>
	''' ----------------------------------------------------------------------------
	Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String, ByVal ParamArray aspParams() As SqlParameter)

		' Collects one "[column] = @column" assignment per supplied parameter, and these are
		' joined into the SET clause.
		Dim saryUpdates As New List(Of String)

		' Read methods open and close their own connection from
		' modGlobals.Connection.PcsConnectionString, while Update uses the open connection it is
		' given. Every method rethrows ThreadAbortException unchanged and wraps any other error in
		' an ApplicationException that keeps the original as its inner exception.
		Try
			For Each sqlParam As SqlParameter In aspParams
				' The name must carry the '@' because the same text is used both as the SQL
				' placeholder and, with the '@' removed, as the column name.
				If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				' For example, "@fldCustomerOEMProductPrice" becomes "[fldCustomerOEMProductPrice]
				' = @fldCustomerOEMProductPrice". If no parameters are passed, the SET list is
				' empty, the server rejects the statement, and the error comes back wrapped as
				' ApplicationException.
				saryUpdates.Add("[" & sqlParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
			Next

			' The WHERE clause always targets the single row identified by the two key arguments,
			' so key columns are chosen by the arguments rather than by aspParams.
			Dim strSQL As String = "UPDATE [CustomerOEMProduct] " & _
			 "SET " & String.Join(", ", saryUpdates.ToArray) & " " & _
			 "WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"

			' The command joins the caller's connection and transaction. The caller decides
			' whether to commit or roll back, and must have opened the connection first.
			Using scmdUpdate As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdUpdate.CommandTimeout = 30
				' The key placeholders are added before the caller's parameters. This way both
				' names in the WHERE clause are bound however many SET parameters follow.
				scmdUpdate.Parameters.Add("@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
				scmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				' A SqlParameter can belong to only one command's collection, so callers should
				' build new parameter objects for each call instead of reusing them.
				scmdUpdate.Parameters.AddRange(aspParams)

				' The number of affected rows is discarded, so a key that matches no row completes
				' without error.
				scmdUpdate.ExecuteNonQuery()
			End Using

		Catch e As System.Threading.ThreadAbortException
			' Rethrown as is so a thread abort is not disguised as an ordinary
			' ApplicationException.
			Throw

		Catch e As Exception
			' Any other failure, including the missing-'@' check above, reaches the caller as an
			' ApplicationException whose message starts with the method and table names.
			Throw New ApplicationException("clsDbCustomerOEMProduct.Update: Error updating record in table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

	End Sub

#End Region

#Region " Table Get Row Methods "

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets row in the database.
	''' </summary>
	''' 
	''' <returns>clsDrCustomerOEMProduct if found, otherwise Nothing</returns>
	''' ----------------------------------------------------------------------------
	Friend Shared Function GetDataRow() As clsDrCustomerOEMProduct

		' Stays Nothing when the query returns no rows.
		Dim drData As clsDrCustomerOEMProduct = Nothing

		Try
			' With no WHERE clause this reads the whole table and then keeps only the first row.
			' The query has no ORDER BY, so which row comes first is not fixed by it.
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
		 "FROM [CustomerOEMProduct]"

			' Each read opens its own short-lived connection, so it does not see uncommitted
			' changes from a transaction running in Update.
			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						Using dt As New clsDtCustomerOEMProduct()
							' Fill adds the rows into the typed table, whose row type is
							' clsDrCustomerOEMProduct, and that is what allows the cast below.
							sdaAdapter.Fill(dt)
							' Only the first row is returned, even when several match.
							If dt.Rows.Count > 0 Then drData = CType(dt.Rows(0), clsDrCustomerOEMProduct)

						End Using
					End Using
				End Using

				' Close is explicit, but leaving the Using block would also close the connection.
				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataRow: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		' Returns Nothing when no row matched, so callers must test the result before reading its
		' fields.
		Return drData

	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets row in the database.
	''' </summary>
	''' 
	''' <returns>clsDrCustomerOEMProduct if found, otherwise Nothing</returns>
	''' ----------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomerOEMProduct

		' Stays Nothing when no row satisfies the filter.
		Dim drData As clsDrCustomerOEMProduct = Nothing

		Try
			Dim saryWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
		   "FROM [CustomerOEMProduct]"

			' Each parameter adds one equality test, and the tests are combined with AND, so every
			' condition must hold for a row to be returned.
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Trim removes '@' from both ends of the name. For example, "@fldCustomerOEMID"
				' gives the test "[fldCustomerOEMID] = @fldCustomerOEMID".
				saryWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next

			' With an empty parameter list no WHERE is added, and the method behaves like the
			' parameterless GetDataRow.
			If saryWhere.Count > 0 Then strSQL &= " WHERE " & Join(saryWhere.ToArray, " AND ")


			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					' The same parameter objects that produced the WHERE text are bound here, so
					' each name in the SQL has a matching value.
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						Using dt As New clsDtCustomerOEMProduct()
							sdaAdapter.Fill(dt)
							' When several rows satisfy the filter, only the first one filled is
							' kept.
							If dt.Rows.Count > 0 Then drData = CType(dt.Rows(0), clsDrCustomerOEMProduct)
						End Using
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataRow: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		Return drData

	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets row in the database. Creates a LIKE query instead of equals if value is a string.
	''' </summary>
	''' 
	''' <returns>clsDrCustomerOEMProduct if found, otherwise Nothing</returns>
	''' ----------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomerOEMProduct

		' Stays Nothing when no row satisfies the filter.
		Dim drData As clsDrCustomerOEMProduct = Nothing

		Try
			Dim saryWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
		   "FROM [CustomerOEMProduct]"

			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' The test is on the runtime type of Value. A String gets LIKE, while numbers,
				' dates, Nothing and DBNull get '='.
				If TypeOf sp.Value Is String Then
					' The caller's string supplies any wildcards. For example, "ABC%" on
					' "@fldProductCode" matches codes beginning with ABC. A string with no % or _
					' acts like an equality test.
					saryWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					' Non-string values are compared exactly, as in GetDataRow.
					saryWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next

			' Conditions are joined with AND. With no parameters the whole table is read and the
			' first row is kept.
			If saryWhere.Count > 0 Then strSQL &= " WHERE " & Join(saryWhere.ToArray, " AND ")

			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()

				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					' The parameter values, wildcards included, travel as parameters and are never
					' pasted into the SQL text.
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						Using dt As New clsDtCustomerOEMProduct()
							sdaAdapter.Fill(dt)
							' Only the first matching row is returned, even when the pattern
							' matches many.
							If dt.Rows.Count > 0 Then drData = CType(dt.Rows(0), clsDrCustomerOEMProduct)
						End Using
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataRow: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		Return drData

	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets row in the database.
	''' </summary>
	''' 
	''' <returns>clsDrCustomerOEMProduct if found, otherwise Nothing</returns>
	''' ----------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String) As clsDrCustomerOEMProduct

		' Stays Nothing when no row has this key pair.
		Dim drData As clsDrCustomerOEMProduct = Nothing

		Try
			' Looks up by the two-column key that Update also uses in its WHERE clause.
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
			 "FROM [CustomerOEMProduct] " & _
			 "WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"

			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET value, and a Long maps to
					' BigInt.
					scmdSelect.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
					' A String maps to NVarChar here, whereas Update declares the same key as
					' VarChar.
					scmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						Using dt As New clsDtCustomerOEMProduct()
							sdaAdapter.Fill(dt)
							' The WHERE clause tests both key columns, and the first row filled is
							' the one returned.
							If dt.Rows.Count > 0 Then drData = CType(dt.Rows(0), clsDrCustomerOEMProduct)
						End Using
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataRow: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		Return drData

	End Function

#End Region

#Region " Table Get Datatable Methods "

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets records from the database.
	''' </summary>
	''' 
	''' <returns>clsDtCustomerOEMProduct with the retrieved records</returns>
	''' ----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable() As clsDtCustomerOEMProduct

		' Assigned inside the Using blocks. The Return below is reached only after Fill succeeds,
		' because any failure leaves through the catch blocks.
		Dim dtData As clsDtCustomerOEMProduct

		Try
			' Reads every row with no filter or ordering.
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
		   "FROM [CustomerOEMProduct]"

			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						' A new typed table is created for each call and handed to the caller, who
						' owns it afterwards.
						dtData = New clsDtCustomerOEMProduct()
						sdaAdapter.Fill(dtData)
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		' On success the result is never Nothing. When no rows exist it is an empty table.
		Return dtData

	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets records from the database.
	''' </summary>
	''' 
	''' <returns>clsDtCustomerOEMProduct with the retrieved records</returns>
	''' ----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtCustomerOEMProduct

		' Assigned only after the order text has passed validation and the query has run.
		Dim dtData As clsDtCustomerOEMProduct

		Try
			' Only column names, each with an optional ASC or DESC, pass, so
			' "[fldProductCode] DESC, fldCustomerOEMProductPrice" is accepted and quotes,
			' semicolons, parentheses and dashes are rejected.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

			' The checked order text is passed through OrderByTerm, and the result is the only
			' text placed after ORDER BY.
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
			 "FROM [CustomerOEMProduct] " & _
			 "ORDER BY " & OrderByTerm(strOrderBy)

			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						dtData = New clsDtCustomerOEMProduct()
						' Rows arrive in the order given by the ORDER BY clause.
						sdaAdapter.Fill(dtData)
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		Return dtData

	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets records from the database.
	''' </summary>
	''' 
	''' <returns>clsDtCustomerOEMProduct with the retrieved records</returns>
	''' ----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomerOEMProduct

		' Always a new table, which may be empty, when the method returns normally.
		Dim dtData As clsDtCustomerOEMProduct

		Try
			Dim saryWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
		   "FROM [CustomerOEMProduct]"

			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Each parameter becomes an equality test on the column of the same name, minus
				' the '@', and the tests are ANDed below.
				saryWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next

			' With no parameters every row is returned.
			If saryWhere.Count > 0 Then strSQL &= " WHERE " & Join(saryWhere.ToArray, " AND ")


			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					' The parameter objects are bound to this command, so new objects are needed
					' for any later call.
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						dtData = New clsDtCustomerOEMProduct()
						sdaAdapter.Fill(dtData)
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		Return dtData

	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets records from the database.
	''' </summary>
	''' 
	''' <returns>clsDtCustomerOEMProduct with the retrieved records</returns>
	''' ----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomerOEMProduct

		' A new table is created per call, filtered and then sorted.
		Dim dtData As clsDtCustomerOEMProduct

		Try
			' The order text is checked before any SQL is built, so a rejected order never reaches
			' the server and surfaces as the wrapped ApplicationException.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

			Dim saryWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
		   "FROM [CustomerOEMProduct]"

			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Builds equality tests exactly as GetDataTable does, so the only change is the
				' ORDER BY added below.
				saryWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next

			' WHERE must come before ORDER BY, which is why the filter is appended first.
			If saryWhere.Count > 0 Then strSQL &= " WHERE " & Join(saryWhere.ToArray, " AND ")


			' Always appended, so the statement ends with ORDER BY whether or not a filter was
			' added.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						dtData = New clsDtCustomerOEMProduct()
						sdaAdapter.Fill(dtData)
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		Return dtData

	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets records from the database. Creates a LIKE query instead of equals if value is a string.
	''' </summary>
	''' 
	''' <returns>clsDtCustomerOEMProduct with the retrieved records</returns>
	''' ----------------------------------------------------------------------------
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomerOEMProduct

		' Always a new table, which may be empty, when the method returns normally.
		Dim dtData As clsDtCustomerOEMProduct

		Try
			Dim saryWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
		   "FROM [CustomerOEMProduct]"

			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Same rule as GetDataRowLike: String values get LIKE and all other values,
				' Nothing and DBNull included, get '='.
				If TypeOf sp.Value Is String Then
					saryWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					saryWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next

			' Conditions are ANDed. For example, "@fldProductCode" = "AB%" with
			' "@fldCustomerOEMID" = 7 returns the rows for 7 whose code starts with AB.
			If saryWhere.Count > 0 Then strSQL &= " WHERE " & Join(saryWhere.ToArray, " AND ")


			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					' Wildcards stay inside the bound values and are not written into the SQL
					' text.
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						dtData = New clsDtCustomerOEMProduct()
						sdaAdapter.Fill(dtData)
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		Return dtData

	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets records from the database. Creates a LIKE query instead of equals if value is a string.
	''' </summary>
	''' 
	''' <returns>clsDtCustomerOEMProduct with the retrieved records</returns>
	''' ----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomerOEMProduct

		' Combines the LIKE filtering of GetDataTableLike with validated ordering.
		Dim dtData As clsDtCustomerOEMProduct

		Try
			' Validation runs first, so a rejected order fails before any parameter is checked or
			' any connection is opened.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

			Dim saryWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
		   "FROM [CustomerOEMProduct]"

			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				If TypeOf sp.Value Is String Then
					' A string value's own % or _ characters decide how widely it matches.
					saryWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					saryWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next

			If saryWhere.Count > 0 Then strSQL &= " WHERE " & Join(saryWhere.ToArray, " AND ")


			' Added after the optional WHERE so the clauses are in the order SQL requires.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					' The same objects used to build the WHERE text are bound here, keeping names
					' and values matched.
					scmdSelect.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						dtData = New clsDtCustomerOEMProduct()
						sdaAdapter.Fill(dtData)
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		Return dtData

	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets records from the database.
	''' </summary>
	''' 
	''' <returns>clsDtCustomerOEMProduct with the retrieved records</returns>
	''' ----------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable(ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String) As clsDtCustomerOEMProduct

		' A new table per call. It holds the row for the key pair, or nothing.
		Dim dtData As clsDtCustomerOEMProduct

		Try
			' Uses the same fixed key filter as the keyed GetDataRow, but returns the whole filled
			' table instead of a single row.
			Dim strSQL As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
			 "FROM [CustomerOEMProduct] " & _
			 "WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"

			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdSelect As New SqlCommand(strSQL, scnConnection)
					scmdSelect.CommandTimeout = 30
					' AddWithValue types the key from its .NET value, with a Long mapping to
					' BigInt and a String to NVarChar.
					scmdSelect.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
					scmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					Using sdaAdapter As New SqlDataAdapter(scmdSelect)
						dtData = New clsDtCustomerOEMProduct()
						sdaAdapter.Fill(dtData)
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & e.Message, e)

		End Try

		' Returns an empty table, not Nothing, when the key pair is absent.
		Return dtData

	End Function

#End Region

End Class
