Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTransaction


#Region "FillSort"

	''' <summary>
	''' Loads the rows with the given ID into the "Transaction" table, sorted by whatever
	''' OrderByTerm returns for strOrderBy. No transaction is attached to the command, so SqlClient
	''' rejects it if scConnection has a pending local transaction. Fill opens scConnection when it
	''' is closed and closes it again afterwards.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldTransactionID As Long)

		Try
			Const strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID ORDER BY "

			' The ID goes to the server as a parameter, but the sort term is joined into the SQL
			' text itself, right after the "ORDER BY " that ends the constant.
			Using cmdSelect As New SqlCommand(strSQL & OrderByTerm(strOrderBy), scConnection)

				' CommandTimeout is measured in seconds.
				cmdSelect.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
				cmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					' Fill adds rows to the DataSet table named "Transaction" and creates that
					' table when it is absent. Existing rows are kept. If the table has a primary
					' key, a row with a matching key is updated rather than added a second time.
					daAdapter.Fill(dsDataSet, "Transaction")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException

			' A thread abort passes through unwrapped. Any other failure surfaces as an
			' ApplicationException whose message carries the original text and whose inner
			' exception is the original.
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "Fill"

	''' <summary>
	''' Loads every row of the table, with no filter, inside stTransaction. The command is enlisted
	''' in that transaction, so it can read the transaction's own uncommitted changes. stTransaction
	''' must belong to scConnection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			Const strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					daAdapter.Fill(dsDataSet, "Transaction")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "FillSort"

	''' <summary>
	''' Same as the unfiltered Fill, but the rows come back ordered by the term built from
	''' strOrderBy.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			Const strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] ORDER BY "

			Using cmdSelect As New SqlCommand(strSQL & OrderByTerm(strOrderBy), scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					daAdapter.Fill(dsDataSet, "Transaction")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "Fill"

	''' <summary>
	''' Each parameter becomes one equality condition on the column named after it, and the
	''' conditions are joined with AND. A row is loaded only when it matches every parameter.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aryWhereClause As New List(Of String)
      Const strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

			For Each spParam As SqlParameter In aspParams
				' Checking the '@' first means a badly named parameter fails here, before any SQL
				' is sent.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends of the name. For example, "@fldBatchID" with
				' value 7 yields "[fldBatchID] = @fldBatchID", and the value travels in the
				' parameter.
				aryWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			Dim strCommand As String = strSQL

			' With no parameters no WHERE clause is added, so the whole table is loaded.
			If aryWhereClause.Count > 0 Then strCommand &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")

			Using cmdSelect As New SqlCommand(strCommand, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30

				' The caller's SqlParameter objects are added as they are, so any type, size or
				' value the caller set on them is what the server receives.
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					daAdapter.Fill(dsDataSet, "Transaction")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "FillSort"

	''' <summary>
	''' Works like the filtered Fill, then appends the ORDER BY after the WHERE clause, which is the
	''' order SQL requires.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
      Dim aryWhereClause As New List(Of String)
      Dim strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aryWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aryWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")

			' strOrderBy is appended verbatim as SQL text, for example "[fldTransactionDateTime]
			' DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30

				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					daAdapter.Fill(dsDataSet, "Transaction")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "FillLike"

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aryWhereClause As New List(Of String)
			Const strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value. A number passed as a string
				' gets LIKE, while DBNull or any other non-string value gets "=". Under SQL
				' comparison rules, "= NULL" selects no rows.
				If TypeOf spParam.Value Is String Then
					aryWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			Dim strCommand As String = strSQL

			If aryWhereClause.Count > 0 Then strCommand &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")

			Using cmdSelect As New SqlCommand(strCommand, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30

				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					daAdapter.Fill(dsDataSet, "Transaction")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "FillLikeSort"

	''' <summary>
	''' Combines FillLike's LIKE/equality conditions with a trailing ORDER BY built from strOrderBy.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aryWhereClause As New List(Of String)
			Dim strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					aryWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If aryWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30

				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					daAdapter.Fill(dsDataSet, "Transaction")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "Fill"

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldTransactionID As Long)

		Try
			Const strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					daAdapter.Fill(dsDataSet, "Transaction")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "Delete"

	''' <summary>
	''' Opens its own connection and deletes outside any caller transaction. The delete commits on
	''' its own and is not undone if a caller's transaction rolls back.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngfldTransactionID As Long)

		Try
			Const strSQL As String = "DELETE FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

			Using Connection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				Connection.Open()

				Using cmdDelete As New SqlCommand(strSQL, Connection)

					cmdDelete.CommandTimeout = 30
					cmdDelete.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

					' The affected-row count is discarded, so deleting an ID that does not exist
					' completes silently.
					cmdDelete.ExecuteNonQuery()

				End Using

				' The explicit Close covers only the success path. Dispose at End Using also
				' closes the connection when an exception leaves the block.
				Connection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Delete: Error deleting data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Deletes the rows that match every parameter by equality, on a freshly opened connection.
	''' With no parameters no WHERE clause is added, and every row in the table is deleted.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aryWhereClause As New List(Of String)
			Dim strSQL As String = "DELETE FROM [Transaction]"

			Using Connection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				Connection.Open()

				' The WHERE clause is built only after the connection is open. A misnamed
				' parameter still throws here, and the Using block disposes the connection on the
				' way out.
				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					aryWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				Next

				If aryWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")

				Using cmdDelete As New SqlCommand(strSQL, Connection)

					cmdDelete.CommandTimeout = 30

					cmdDelete.Parameters.AddRange(aspParams)

					cmdDelete.ExecuteNonQuery()

				End Using

				Connection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Delete: Error deleting data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
	''' open it. No transaction is attached, so SqlClient rejects the command if the connection has
	''' a pending local transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldTransactionID As Long)

		Try
			Const strSQL As String = "DELETE FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

			Using cmdDelete As New SqlCommand(strSQL, scConnection)

				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

				cmdDelete.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Delete: Error deleting data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Same filtering as the parameter-based Delete, but on the caller's open connection. An empty
	''' parameter list likewise removes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aryWhereClause As New List(Of String)
			Dim strSQL As String = "DELETE FROM [Transaction]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aryWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aryWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")

			Using cmdDelete As New SqlCommand(strSQL, scConnection)

				cmdDelete.CommandTimeout = 30

				cmdDelete.Parameters.AddRange(aspParams)

				cmdDelete.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Delete: Error deleting data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' The delete takes part in stTransaction. It becomes permanent only when the caller commits,
	''' and a rollback restores the row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldTransactionID As Long)

		Try
			Const strSQL As String = "DELETE FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

			Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

				cmdDelete.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Delete: Error deleting data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Transactional version of the parameter-based Delete. With no parameters it deletes the whole
	''' table inside stTransaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aryWhereClause As New List(Of String)
			Dim strSQL As String = "DELETE FROM [Transaction]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aryWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aryWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")

			Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdDelete.CommandTimeout = 30

				cmdDelete.Parameters.AddRange(aspParams)

				cmdDelete.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.Delete: Error deleting data from table ""Transaction"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "LookupDataRowFromTable"

	''' <summary>
	''' Searches rows already loaded in dtTable with DataTable.Select, with no database round trip.
	''' It returns the first matching row in the order Select yields them, or Nothing when no row
	''' matches.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbTransaction.clsDtTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbTransaction.clsDrTransaction

		Dim aryWhereClause As New List(Of String)

		Try

			' The filter uses DataColumn expression syntax rather than SQL parameters, so each
			' value is written into the text as a literal. The column name is the parameter name
			' with only its first character removed, and it is not bracketed.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' Single quotes inside the value are doubled so the literal stays intact. For
					' example, AB'C becomes 'AB''C'.
					aryWhereClause.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' Concatenating a Boolean yields True or False, which the expression parser
					' reads as a Boolean literal.
					aryWhereClause.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is Date Then
					' Dates are written between # signs in invariant month/day/year form with
					' seven fractional-second digits. A stored value must therefore match down to
					' that fraction to be found.
					aryWhereClause.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aryWhereClause.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					aryWhereClause.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' Any other value type, DBNull included, ends here. The outer Catch then wraps
					' the exception like every other lookup error.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' Select returns DataRow(), and the DirectCast succeeds only when the table actually
			' creates its result array as clsDrTransaction().
			Dim arrRows() As clsDbTransaction.clsDrTransaction = DirectCast(dtTable.Select(Join(aryWhereClause.ToArray, " AND ")), clsDbTransaction.clsDrTransaction())

			' An empty match yields Nothing rather than an exception, so callers must test the
			' result before using it.
			If arrRows Is Nothing OrElse arrRows.Length = 0 Then Return Nothing

			Return arrRows(0)

		Catch ex As Threading.ThreadAbortException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.LookupDataRowFromTable: Error filtering data in table ""Transaction"": " & ex.Message, ex)

		End Try

	End Function

#End Region

End Class
