Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchDetails

#Region " Get Single Data Row "

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns a single row from the BatchDetails table based on the specified 
	'''	criteria. String parameters are matched with LIKE; if several rows match,
	'''	the first one is returned.
	'''</summary>
	'''
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="aspParams">Array of parameters. Each Paremeter should follow the 
	'''	naming convention: fld<Column Name>.</param>
	'''<returns>A clsDbBatchDetails.clsDrBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchDetails

		' This stays Nothing when no row matches, so callers must test the result before using it.
		Dim drData As clsDrBatchDetails = Nothing

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails]"

			' With an empty parameter array no WHERE clause is added, and the statement reads the
			' whole table. A Nothing element in the array makes the name check throw
			' NullReferenceException, which the Catch below wraps.
			Dim alWhere As New List(Of String)
			Dim pm As SqlParameter
			For Each pm In aspParams

				' Each parameter name must start with '@', and the rest must be the column name
				' exactly as it appears in the table. For example, "@BatchDetailsStatus" is right
				' for that column, because it has no fld prefix. Any leading or trailing '@'
				' characters are trimmed to build the bracketed column name.
				If Not pm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)

				Else
					If TypeOf (pm.Value) Is String Then
						' String values are matched with LIKE, so % and _ in the value act as
						' wildcards. A value of 'AB%' matches any text starting with AB, and a
						' value with no wildcard behaves like an equality test. Only the value's
						' runtime type decides this, not the column type.
						alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pm.ParameterName)
					Else
						' Every value that is not a String is compared with "=", including
						' DBNull.Value. With the server's default ANSI_NULLS setting, "= NULL"
						' matches no row.
						alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)
					End If
				End If

			Next

			'Add a where clause to the statement as needed.
			If alWhere.Count > 0 Then
				' Conditions are joined with AND only. For example, @fldBatchID = 7 and
				' @fldKillNumber = 'AB%' give "WHERE [fldBatchID] = @fldBatchID AND
				' [fldKillNumber] LIKE @fldKillNumber".
				strStatement &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			' stTransaction may be Nothing when the connection has no open transaction. If the
			' connection does have one, it must be passed here, or the command fails when it
			' executes.
			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				' The timeout is in seconds. A query that runs longer raises a SqlException, which
				' the Catch below wraps.
				cmCommand.CommandTimeout = 30
				' The caller's own SqlParameter objects are attached here. A parameter that
				' already belongs to another command's collection makes AddRange throw
				' ArgumentException, so build new parameters for each call. Two parameters with
				' the same name produce a statement the server rejects.
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					Using dtData As New clsDtBatchDetails
						' Fill opens a closed connection and closes it again afterwards. A
						' connection that is already open is left open.
						daAdapter.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							' Only the first row is kept. The statement has no ORDER BY, so when
							' several rows match, which one comes first depends on the order the
							' server returns them.
							drData = CType(dtData.Rows(0), clsDrBatchDetails)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown as it is, so it is not wrapped in an ApplicationException
			' by the general Catch below.
			Throw

		Catch ex As Exception
			' Every other failure is wrapped in an ApplicationException: bad parameter names, SQL
			' errors and timeouts alike. The original exception is kept as InnerException, and its
			' message is appended to this one.
			Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return drData

	End Function 'GetDataRowLike

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns a single row from the BatchDetails table based on the primary key.
	'''</summary>
	'''
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="lngfldBatchDetailsID">Parameter of type long.</param>
	'''<returns>A clsDbBatchDetails.clsDrBatchDetails object</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal lngfldBatchDetailsID As Long) As clsDrBatchDetails

		' This is Nothing when no row has the given key.
		Dim drData As clsDrBatchDetails = Nothing

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

			' AddWithValue sends the Long key as a bigint parameter. Because this matches on the
			' key, at most one row comes back when fldBatchDetailsID is unique.
			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				'Add all parameters.
				cmCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					Using dtData As New clsDtBatchDetails
						daAdapter.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							drData = CType(dtData.Rows(0), clsDrBatchDetails)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataRow: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return drData

	End Function 'GetDataRow

#End Region

#Region " Get Multiple Data Rows "

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table.
	'''</summary>
	'''
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<returns>A clsDbBatchDetails.clsDtBatchDetails object</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction) As clsDtBatchDetails

		' The statement has no WHERE clause, so every row in the table is loaded into memory.
		Dim dtData As clsDtBatchDetails

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails]"

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				Using daAdapter As New SqlDataAdapter(cmCommand)
					' Fill returns an empty table, never Nothing, when the query returns no rows.
					dtData = New clsDtBatchDetails
					daAdapter.Fill(dtData)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dtData

	End Function 'GetDataTable

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table with the specified sort.
	'''</summary>
	'''
	'''<param name="strOrderBy">Sort order of results</param>
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<returns>A clsDbBatchDetails.clsDtBatchDetails object</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction) As clsDtBatchDetails

		Dim dtData As clsDtBatchDetails

		Try

			'Only column names, brackets and ASC/DESC are allowed in the sort order.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
				' An empty string fails the pattern, because + needs at least one character.
				' Quotes, semicolons, dashes and parentheses also fail. For example,
				' "[fldKillNumber] DESC, fldSizeID" passes, and "fldSizeID)" is rejected. A
				' Nothing sort order makes Regex.IsMatch throw ArgumentNullException before this
				' line, and the Catch below wraps it.
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails] ORDER BY " & strOrderBy

			' The checked sort text is concatenated into the statement, so only the pattern above
			' limits what reaches the ORDER BY clause. Unknown column names are rejected by the
			' server, not here.
			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dtData = New clsDtBatchDetails
					daAdapter.Fill(dtData)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dtData

	End Function 'GetDataTableSort

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table based on the supplied parameters.
	'''</summary>
	'''
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="aspParams">Array of parameters. Each Paremeter should follow the 
	'''	naming convention: fld<Column Name>.</param>
	'''<returns>A clsDbBatchDetails.clsDtBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchDetails

		Dim dtData As clsDtBatchDetails

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails]"

			Dim alWhere As New List(Of String)
			Dim pm As SqlParameter
			For Each pm In aspParams

				If Not pm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)

				Else
					' Unlike the Like variants, every value here is compared with "=", strings
					' included. So % and _ in a string are matched literally, not as wildcards.
					alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)

				End If

			Next

			'Add a where clause to the statement as needed.
			If alWhere.Count > 0 Then
				' With no parameters, all rows are returned, the same as the overload without a
				' parameter array.
				strStatement &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' The same rule applies as in GetDataRowLike: each SqlParameter may belong to only
				' one command at a time.
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					' The table is empty, not Nothing, when nothing matches.
					dtData = New clsDtBatchDetails
					daAdapter.Fill(dtData)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dtData

	End Function 'GetDataTable

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table based on the supplied parameters
	'''	processed sorted.
	'''</summary>
	'''
	'''<param name="strOrderBy">Sort order of results</param>
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="aspParams">Array of parameters. Each Paremeter should follow the 
	'''	naming convention: fld<Column Name>.</param>
	'''<returns>A clsDbBatchDetails.clsDtBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchDetails

		Dim dtData As clsDtBatchDetails

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails]"

			Dim alWhere As New List(Of String)
			Dim pm As SqlParameter
			For Each pm In aspParams

				If Not pm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)

				Else
					' This is equality only, as in the unsorted overload. Strings are not treated
					' as LIKE patterns.
					alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)

				End If

			Next

			'Add a where clause to the statement as needed.
			If alWhere.Count > 0 Then
				strStatement &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			'Only column names, brackets and ASC/DESC are allowed in the sort order.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
				' The check runs after the WHERE text is built, but before anything is executed.
				' An invalid sort order therefore never reaches the server.
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' ORDER BY must follow the WHERE clause in the statement. For example: "... WHERE
			' [fldBatchID] = @fldBatchID ORDER BY fldKillNumber".
			strStatement &= " ORDER BY " & strOrderBy

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dtData = New clsDtBatchDetails
					daAdapter.Fill(dtData)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dtData

	End Function 'GetDataTableSort

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table based on the supplied 'Like' parameters.
	'''</summary>
	'''
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="aspParams">Array of parameters. Each Paremeter should follow the 
	'''	naming convention: fld<Column Name>.</param>
	'''<returns>A clsDbBatchDetails.clsDtBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLike( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchDetails

		Dim dtData As clsDtBatchDetails

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails]"

			Dim alWhere As New List(Of String)
			Dim pm As SqlParameter
			For Each pm In aspParams

				If Not pm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)

				Else
					If TypeOf (pm.Value) Is String Then
						' String values use LIKE, so wildcards apply, as described in
						' GetDataRowLike. All other values use "=".
						alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pm.ParameterName)
					Else
						alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)
					End If
				End If

			Next

			'Add a where clause to the statement as needed.
			If alWhere.Count > 0 Then
				' An empty parameter array gives an unfiltered read of the whole table.
				strStatement &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dtData = New clsDtBatchDetails
					daAdapter.Fill(dtData)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dtData

	End Function 'GetDataTableLike

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table based on the supplied 'Like' parameters
	'''	processed sorted.
	'''</summary>
	'''
	'''<param name="strOrderBy">Sort order of results</param>
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="aspParams">Array of parameters. Each Paremeter should follow the 
	'''	naming convention: fld<Column Name>.</param>
	'''<returns>A clsDbBatchDetails.clsDtBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchDetails

		Dim dtData As clsDtBatchDetails

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails]"

			Dim alWhere As New List(Of String)
			Dim pm As SqlParameter
			For Each pm In aspParams

				If Not pm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)

				Else
					If TypeOf (pm.Value) Is String Then
						' String values use LIKE and all other values use "=". The sort order is
						' checked and appended only after the WHERE clause is complete.
						alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pm.ParameterName)
					Else
						alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)
					End If
				End If

			Next

			'Add a where clause to the statement as needed.
			If alWhere.Count > 0 Then
				strStatement &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			'Only column names, brackets and ASC/DESC are allowed in the sort order.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' The sort applies to the filtered rows. For example: "... WHERE [fldKillNumber] LIKE
			' @fldKillNumber ORDER BY fldBatchDetailsWeight DESC".
			strStatement &= " ORDER BY " & strOrderBy

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dtData = New clsDtBatchDetails
					daAdapter.Fill(dtData)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dtData

	End Function 'GetDataTableLikeSort

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table based on the supplied primary key values.
	'''</summary>
	'''
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="lngfldBatchDetailsID">Parameter of type long.</param>
	'''<returns>A clsDbBatchDetails.clsDtBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal lngfldBatchDetailsID As Long) As clsDtBatchDetails

		Dim dtData As clsDtBatchDetails

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				'Add all parameters.
				cmCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dtData = New clsDtBatchDetails
					daAdapter.Fill(dtData)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dtData

	End Function 'GetDataTable

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table based on the supplied primary key values.
	'''</summary>
	'''
	'''<param name="strOrderBy">Sort order of results</param>
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="lngfldBatchDetailsID">Parameter of type long.</param>
	'''<returns>A clsDbBatchDetails.clsDtBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal lngfldBatchDetailsID As Long) As clsDtBatchDetails

		Dim dtData As clsDtBatchDetails

		Try

			'Only column names, brackets and ASC/DESC are allowed in the sort order.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID ORDER BY " & strOrderBy

			' The key filter comes before ORDER BY in the statement text. The sort text is checked
			' above, before the command is created.
			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				'Add all parameters.
				cmCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dtData = New clsDtBatchDetails
					daAdapter.Fill(dtData)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dtData

	End Function 'GetDataTableSort

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows as a dataset from the BatchDetails table.
	'''</summary>
	'''
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<returns>A clsDsBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction) As clsDsBatchDetails

		Dim dsData As clsDsBatchDetails

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails]"

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dsData = New clsDsBatchDetails
					' The rows are loaded into the dataset's table named "BatchDetails". If the
					' dataset has no table by that name, Fill adds a new one instead of using the
					' typed table.
					Call daAdapter.Fill(dsData, "BatchDetails")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dsData

	End Function 'GetDataSet

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows as a dataset from the BatchDetails table.
	'''</summary>
	'''
	'''<param name="strOrderBy">Sort order of results</param>
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<returns>A clsDsBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction) As clsDsBatchDetails

		Dim dsData As clsDsBatchDetails

		Try

			'Only column names, brackets and ASC/DESC are allowed in the sort order.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails] ORDER BY " & strOrderBy

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dsData = New clsDsBatchDetails
					' This uses the same table name as GetDataSet, so sorted and unsorted results
					' land in the same table of the dataset.
					Call daAdapter.Fill(dsData, "BatchDetails")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dsData

	End Function 'GetDataSetSort

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table in a dataset.
	'''</summary>
	'''
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="aspParams">Array of parameters. Each Paremeter should follow the 
	'''	naming convention: fld<Column Name>.</param>
	'''<returns>A clsDbBatchDetails.clsDsBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataSet( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails

		Dim dsData As clsDsBatchDetails

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails]"

			Dim alWhere As New List(Of String)
			Dim pm As SqlParameter
			For Each pm In aspParams

				If Not pm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)

				Else
					' Equality only, as in GetDataTable: string values are not LIKE patterns in
					' the dataset variants.
					alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)

				End If

			Next

			'Add a where clause to the statement as needed.
			If alWhere.Count > 0 Then
				strStatement &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' Each SqlParameter may belong to only one command at a time, so pass new
				' parameter objects on each call.
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dsData = New clsDsBatchDetails
					' The table name must match the one the typed dataset defines, for the rows to
					' fill that table.
					daAdapter.Fill(dsData, "BatchDetails")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dsData

	End Function 'GetDataSet

	'''-------------------------------------------------------------------------------
	'''<summary>
	'''	Returns all rows from the BatchDetails table in a dataset.
	'''</summary>
	'''
	'''<param name="strOrderBy">Sort order of results</param>
	'''<param name="scConnection">Sql Connection to be used in processing this request.</param>
	'''<param name="stTransaction">Sql Transaction to be used in processing this request.</param>
	'''<param name="aspParams">Array of parameters. Each Paremeter should follow the 
	'''	naming convention: fld<Column Name>.</param>
	'''<returns>A clsDbBatchDetails.clsDsBatchDetails object.</returns>
	'''-------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails

		Dim dsData As clsDsBatchDetails

		Try

			'Assign the statement.
			Dim strStatement As String = _
			   "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
			   "[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
			   "[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
			   "FROM [BatchDetails]"

			Dim alWhere As New List(Of String)
			Dim pm As SqlParameter
			For Each pm In aspParams

				If Not pm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)

				Else
					' Equality only. Strings are matched literally, and wildcards have no special
					' meaning here.
					alWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)

				End If

			Next

			'Add a where clause to the statement as needed.
			If alWhere.Count > 0 Then
				strStatement &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			'Only column names, brackets and ASC/DESC are allowed in the sort order.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' The sort is appended after the WHERE clause, and only once the pattern check above
			' has passed.
			strStatement &= " ORDER BY " & strOrderBy

			Using cmCommand As New SqlCommand(strStatement, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmCommand)
					dsData = New clsDsBatchDetails
					' The filtered, sorted rows go into the "BatchDetails" table of a new dataset.
					' That table is empty when nothing matches.
					daAdapter.Fill(dsData, "BatchDetails")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)

		End Try

		Return dsData

	End Function 'GetDataSetSort

#End Region

End Class 'clsDbBatchDetails
