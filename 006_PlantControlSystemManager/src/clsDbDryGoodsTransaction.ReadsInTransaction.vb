Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDryGoodsTransaction

''' <summary>
''' Checks that an ORDER BY clause holds only column names, brackets, commas, dots and sort keywords.
''' </summary>
Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String
' Rejects Nothing, and any text that does not match SortListOrBlankPattern, with an
' ArgumentException before anything reaches the SQL text. Each Sort method below calls this inside
' its own Try block, so callers receive that ArgumentException as the InnerException of an
' ApplicationException.
If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause.")
' The text placed after ORDER BY is whatever OrderByTerm returns for the accepted input, not
' necessarily strOrderBy unchanged.
Return OrderByTerm(strOrderBy)
End Function

''' <summary>
''' SELECT a single record from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDrDryGoodsTransaction containing the fetched record, or Nothing if no record was found.</returns>
Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrDryGoodsTransaction
' Stays Nothing when the query returns no rows, which is the not-found result callers test for.
Dim drReturn As clsDrDryGoodsTransaction = Nothing
Try
'Build SQL string and Where clause
Dim strSQL As String
' Holds one "[column] operator @name" entry per parameter; the entries are joined with AND below.
Dim aslCriteria As New List(Of String)
strSQL = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction]"
' Column names come from parameter names. For example, "@fldDryGoodCode" has its '@' trimmed to
' give "[fldDryGoodCode]", so each parameter must be named after a real column or the server
' rejects the query. With no parameters the loop adds nothing and there is no WHERE.
For Each prm As SqlParameter In aspParams
	' Without the leading '@' the generated text would compare the column with a bare name instead
	' of a parameter. The exception thrown here is itself caught below and wrapped again.
	If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
	' String values are compared with LIKE so the caller can put % or _ wildcards inside the
	' value. For example, @fldDryGoodCode = "AB%" yields "[fldDryGoodCode] LIKE @fldDryGoodCode"
	' and matches codes that begin with AB.
	If TypeOf prm.Value Is String Then
		aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prm.ParameterName)
	Else
		' Numbers, dates and DBNull take this branch. With ANSI_NULLS on, a DBNull value produces
		' "= NULL", which matches no row.
		aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
	End If
Next
' Two parameters give, for example, "FROM [DryGoodsTransaction] WHERE [fldDryGoodCode] LIKE
' @fldDryGoodCode AND [fldOperatorCode] = @fldOperatorCode". Every condition must hold for a row
' to match.
If aslCriteria.Count > 0 Then strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")

'Execute query
Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
	' Measured in seconds; a query that runs longer fails with a SqlException, which the catch
	' below wraps.
	cmdSelect.CommandTimeout = 30
	' Attaches the same SqlParameter objects whose names built the WHERE text, so each placeholder
	' has a value. A parameter already held by another command's collection is rejected here.
	cmdSelect.Parameters.AddRange(aspParams)
	' Fill opens the connection if it is closed and closes it again afterwards; a connection that
	' is already open, as it must be when a transaction is passed, is left open.
	Using daTemp As New SqlDataAdapter(cmdSelect)
		' Rows are read into a typed table so the first row can be cast to
		' clsDrDryGoodsTransaction. If the rows are of another type, the cast throws
		' InvalidCastException and the catch wraps it.
		Using dtTemp As New clsDtDryGoodsTransaction
			'Open data table
			daTemp.Fill(dtTemp)

			'Extract data row
			If dtTemp.Rows.Count > 0 Then drReturn = DirectCast(dtTemp.Rows(0), clsDrDryGoodsTransaction)
		End Using
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
' Rethrown unchanged so a thread abort is not disguised as an ApplicationException.
Throw
Catch ex As Exception
' Every other failure, including the '@' check, bad column names and timeouts, reaches the caller
' as an ApplicationException carrying the original exception and its message.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
' When several rows match, only the first is returned. The query has no ORDER BY, so which row
' comes first is not fixed.
Return drReturn
End Function

''' <summary>
''' SELECT a single record from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDrDryGoodsTransaction containing the fetched record, or Nothing if no record was found.</returns>
Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDryGoodTransactionID As Long) As clsDrDryGoodsTransaction
' Remains Nothing unless a row with the given ID exists.
Dim drReturn As clsDrDryGoodsTransaction = Nothing
Try
Dim strSQL As String
' The ID is bound as a parameter instead of being concatenated into the text, so only the value
' changes between calls.
strSQL = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction] " & _
  "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	' AddWithValue infers the SQL type from the Long argument, so the value is sent as bigint.
	cmdSelect.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)
	Using daTemp As New SqlDataAdapter(cmdSelect)
		' Uses the same typed-table read as GetDataRowLike and takes only the first row returned.
		Using dtTemp As New clsDtDryGoodsTransaction
			'Open data table
			daTemp.Fill(dtTemp)

			'Extract data row
			If dtTemp.Rows.Count > 0 Then drReturn = DirectCast(dtTemp.Rows(0), clsDrDryGoodsTransaction)
		End Using
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
' Wraps any failure the same way as the other readers, keeping the original as InnerException.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
' The returned row still belongs to dtTemp even though that table's Using block has ended.
Return drReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDtDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtDryGoodsTransaction
' Has no initial value. It is returned only after Fill succeeds, because every failure path throws
' first.
Dim dtReturn As clsDtDryGoodsTransaction
Try
Dim strSql As String
' No filter and no order, so every row of the table comes back in whatever order the server
' chooses.
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction]"

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	Using daTemp As New SqlDataAdapter(cmdSelect)
		' A new table is created on each call, so results never accumulate across calls. No rows
		' gives an empty table, not Nothing.
		dtReturn = New clsDtDryGoodsTransaction
		daTemp.Fill(dtReturn)
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
' Wraps failures, keeping the original as InnerException.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dtReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDtDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtDryGoodsTransaction
Dim dtReturn As clsDtDryGoodsTransaction
Try
Dim strSql As String
' ValidateOrderByClause runs while this string is being built, inside the Try. A rejected clause
' therefore throws before any command exists and reaches the caller as an ApplicationException.
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction] " & _
  "ORDER BY " & ValidateOrderByClause(strOrderBy)

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	Using daTemp As New SqlDataAdapter(cmdSelect)
		' A new table is created per call, so an empty result is an empty table.
		dtReturn = New clsDtDryGoodsTransaction
		daTemp.Fill(dtReturn)
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
' Wraps failures, including a rejected sort clause.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dtReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDtDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDryGoodsTransaction
Dim dtReturn As clsDtDryGoodsTransaction
Try
'Build SQL string and Where clause
Dim strSql As String
' Collects one equality condition per parameter; the conditions are joined with AND.
Dim aslCriteria As New List(Of String)
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction]"
' Unlike the Like variants, every parameter here becomes an equality test whether or not its value
' is a string, so a % inside a string value is compared literally.
For Each prm As SqlParameter In aspParams
	' A parameter name without '@' stops the call before any SQL is sent.
	If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
	aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
Next
' With an empty ParamArray no WHERE is added, and the call returns the same rows as the
' parameterless GetDataTable.
If aslCriteria.Count > 0 Then strSql &= " WHERE " & Join(aslCriteria.ToArray, " AND ")

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	' Binds the values whose names were used to build the WHERE text above.
	cmdSelect.Parameters.AddRange(aspParams)
	Using daTemp As New SqlDataAdapter(cmdSelect)
		' A new table is created on each call.
		dtReturn = New clsDtDryGoodsTransaction
		daTemp.Fill(dtReturn)
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
' Wraps failures, keeping the original as InnerException.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dtReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDtDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDryGoodsTransaction
' strOrderBy comes first because a ParamArray must be the last parameter in the list.
Dim dtReturn As clsDtDryGoodsTransaction
Try
'Build SQL string and Where clause
Dim strSql As String
Dim aslCriteria As New List(Of String)
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction]"
' Builds equality conditions from the parameter names, as in GetDataTable.
For Each prm As SqlParameter In aspParams
	If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
	aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
Next
' Example: a single parameter @fldOperatorCode yields "WHERE [fldOperatorCode] =
' @fldOperatorCode".
If aslCriteria.Count > 0 Then strSql &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
' ORDER BY is appended after WHERE, as SQL requires. Because validation happens here, after the
' '@' checks, a bad parameter name is reported before a bad sort clause.
strSql &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	' The ORDER BY text carries no parameters, so only the filter values are bound.
	cmdSelect.Parameters.AddRange(aspParams)
	Using daTemp As New SqlDataAdapter(cmdSelect)
		dtReturn = New clsDtDryGoodsTransaction
		daTemp.Fill(dtReturn)
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
' Wraps failures, keeping the original as InnerException.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dtReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDtDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDryGoodsTransaction
Dim dtReturn As clsDtDryGoodsTransaction
Try
'Build SQL string and Where clause
Dim strSql As String
Dim aslCriteria As New List(Of String)
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction]"
' Uses the same rule as GetDataRowLike, but every matching row is returned instead of only the
' first.
For Each prm As SqlParameter In aspParams
	If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
	' The choice depends on the runtime type of Value, not on SqlDbType. A numeric code passed as
	' a String therefore gets LIKE, and one passed as a number gets "=".
	If TypeOf prm.Value Is String Then
		aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prm.ParameterName)
	Else
		aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
	End If
Next
' An empty ParamArray returns the whole table.
If aslCriteria.Count > 0 Then strSql &= " WHERE " & Join(aslCriteria.ToArray, " AND ")

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	' Attaches the parameters whose names appear in the WHERE text.
	cmdSelect.Parameters.AddRange(aspParams)
	Using daTemp As New SqlDataAdapter(cmdSelect)
		' A new table is created per call, so no match gives an empty table.
		dtReturn = New clsDtDryGoodsTransaction
		daTemp.Fill(dtReturn)
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dtReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDtDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDryGoodsTransaction
Dim dtReturn As clsDtDryGoodsTransaction
Try
'Build SQL string and Where clause
Dim strSql As String
Dim aslCriteria As New List(Of String)
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction]"
' Uses the LIKE-for-strings, equality-for-others rule, followed by a validated sort.
For Each prm As SqlParameter In aspParams
	If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
	' Wildcards in string values must be supplied by the caller; none are added here.
	If TypeOf prm.Value Is String Then
		aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prm.ParameterName)
	Else
		aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
	End If
Next
If aslCriteria.Count > 0 Then strSql &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
' Sorting applies only to the rows the LIKE and equality filters kept.
strSql &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	' Binds the filter values; the ORDER BY text needs none.
	cmdSelect.Parameters.AddRange(aspParams)
	Using daTemp As New SqlDataAdapter(cmdSelect)
		dtReturn = New clsDtDryGoodsTransaction
		daTemp.Fill(dtReturn)
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
' Wraps failures, including a rejected sort clause.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dtReturn
End Function

''' <summary>
''' SELECT a single record from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDtDryGoodsTransaction containing the fetched record, empty if no record was found.</returns>
Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDryGoodTransactionID As Long) As clsDtDryGoodsTransaction
' Returned only after Fill succeeds.
Dim dtReturn As clsDtDryGoodsTransaction
Try
Dim strSql As String
' Returns the rows with this ID as a table; an empty table, rather than Nothing, means the ID was
' not found.
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction] " & _
  "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	' The Long is sent as bigint through AddWithValue.
	cmdSelect.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)
	Using daTemp As New SqlDataAdapter(cmdSelect)
		dtReturn = New clsDtDryGoodsTransaction
		' A new table is created on each call.
		daTemp.Fill(dtReturn)
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dtReturn
End Function

''' <summary>
''' SELECT a single record from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDtDryGoodsTransaction containing the fetched record, empty if no record was found.</returns>
Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDryGoodTransactionID As Long) As clsDtDryGoodsTransaction
Dim dtReturn As clsDtDryGoodsTransaction
Try
Dim strSql As String
' The WHERE keeps only rows with this one ID, so the ORDER BY only orders rows that share that ID.
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction] " & _
  "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID " & _
  "ORDER BY " & ValidateOrderByClause(strOrderBy)

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	' Only the ID is bound; the sort text was validated while the string was built.
	cmdSelect.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)
	Using daTemp As New SqlDataAdapter(cmdSelect)
		dtReturn = New clsDtDryGoodsTransaction
		daTemp.Fill(dtReturn)
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
' Wraps failures, including a rejected sort clause.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dtReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDsDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsDryGoodsTransaction
' Returned only after Fill succeeds; every error path throws.
Dim dsReturn As clsDsDryGoodsTransaction
Try
Dim strSql As String
' Returns the whole unfiltered table wrapped in a typed data set instead of a bare table.
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction]"

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	Using daTemp As New SqlDataAdapter(cmdSelect)
		' A new data set is created per call, so rows from earlier calls never accumulate.
		dsReturn = New clsDsDryGoodsTransaction
		' Fill places the rows in the data set's table named "DryGoodsTransaction" and creates
		' that table if the data set lacks it, so callers read the result through this name.
		daTemp.Fill(dsReturn, "DryGoodsTransaction")
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
' Wraps failures, keeping the original as InnerException.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dsReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDsDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsDryGoodsTransaction
Dim dsReturn As clsDsDryGoodsTransaction
Try
Dim strSql As String
' The sort clause is validated while this text is built, before any command is created.
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction] " & _
  "ORDER BY " & ValidateOrderByClause(strOrderBy)

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	Using daTemp As New SqlDataAdapter(cmdSelect)
		dsReturn = New clsDsDryGoodsTransaction
		' Fills the same named table as GetDataSet, now in the requested order.
		daTemp.Fill(dsReturn, "DryGoodsTransaction")
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dsReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDsDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
Dim dsReturn As clsDsDryGoodsTransaction
Try
'Build SQL string and Where clause
Dim strSql As String
' Holds one equality condition per parameter, as in the equality GetDataTable overload.
Dim aslCriteria As New List(Of String)
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction]"
' Every parameter becomes "[column] = @column"; string values do not get LIKE here.
For Each prm As SqlParameter In aspParams
	If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
	aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
Next
' With no parameters there is no WHERE, and the call returns the same rows as the parameterless
' GetDataSet.
If aslCriteria.Count > 0 Then strSql &= " WHERE " & Join(aslCriteria.ToArray, " AND ")

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	' Binds the values that match the placeholders in the WHERE text.
	cmdSelect.Parameters.AddRange(aspParams)
	Using daTemp As New SqlDataAdapter(cmdSelect)
		dsReturn = New clsDsDryGoodsTransaction
		' The filtered rows go into the "DryGoodsTransaction" table of a new data set.
		daTemp.Fill(dsReturn, "DryGoodsTransaction")
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dsReturn
End Function

''' <summary>
''' SELECT all records from table "DryGoodsTransaction". 
''' </summary>
''' <param name="scConnection">The connection to use.</param>
''' <param name="stTransaction">The transaction to use, or Nothing</param>
''' <returns>clsDsDryGoodsTransaction containing the fetched records.</returns>
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
' Assigned only if every step succeeds.
Dim dsReturn As clsDsDryGoodsTransaction
Try
'Build SQL string and Where clause
Dim strSql As String
Dim aslCriteria As New List(Of String)
strSql = _
  "SELECT " & _
  "[fldDryGoodTransactionID], " & _
  "[fldDryGoodCode], " & _
  "[fldOperatorCode], " & _
  "[fldDryGoodTransactionDateTime], " & _
  "[fldDryGoodTransactionQty], " & _
  "[fldDryGoodTransactionWeight], " & _
  "[fldDryGoodTransactionInOut], " & _
  "[fldDryGoodsTransactionOrderNo] " & _
  "FROM [DryGoodsTransaction]"
' Builds equality conditions from the parameter names, as in GetDataSet.
For Each prm As SqlParameter In aspParams
	If Not prm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
	aslCriteria.Add("[" & prm.ParameterName.Trim(New Char() {"@"c}) & "] = " & prm.ParameterName)
Next
If aslCriteria.Count > 0 Then strSql &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
' Appended after WHERE. A rejected sort clause throws here, before execution, and is wrapped by
' the catch below.
strSql &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
	cmdSelect.CommandTimeout = 30
	' Binds only the filter values; the ORDER BY text carries no parameters.
	cmdSelect.Parameters.AddRange(aspParams)
	Using daTemp As New SqlDataAdapter(cmdSelect)
		dsReturn = New clsDsDryGoodsTransaction
		daTemp.Fill(dsReturn, "DryGoodsTransaction")
	End Using
End Using
Catch ex As System.Threading.ThreadAbortException
Throw
Catch ex As Exception
' Wraps failures, keeping the original as InnerException.
Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
End Try
Return dsReturn
End Function

End Class
