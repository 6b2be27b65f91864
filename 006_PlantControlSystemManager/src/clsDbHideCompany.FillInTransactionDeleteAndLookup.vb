' Reads, deletes and looks up rows of the HideCompany table for a partial class whose typed table
' and row types are defined elsewhere. The Fill overloads build a SELECT over one fixed column
' list. Each SqlParameter name becomes an equality condition (LIKE for strings in the Like
' variants), joined with AND, and a SqlDataAdapter loads the result into the "HideCompany" table
' of the caller's DataSet using the caller's connection and transaction. The Delete overloads
' build the same kind of WHERE clause for a DELETE, and either open their own connection from the
' global connection string or use the one passed in. LookupDataRowFromTable works only in memory,
' turning the same parameter list into a DataTable.Select filter. Every method passes a
' ThreadAbortException through unchanged and wraps any other error in an ApplicationException that
' keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

	''' <summary>
	''' Fills the table variable with all columns from the database.
	''' </summary>
	Friend Shared Sub Fill(
				ByVal dsDataSet As System.Data.DataSet, _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
				ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim astrWhereClauseParts As New List(Of String)
			Dim spParameter As SqlParameter

			' The same column list is written out in every Fill overload, so a column added to or
			' removed from the table has to be changed in each copy.
			strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"

			' Each parameter name also serves as the column name, so "@fldHideCompanyCode" yields
			' "[fldHideCompanyCode] = @fldHideCompanyCode". Only names go into the SQL text;
			' values reach the server as bound parameters.
			For Each spParameter In aspParams
				' A name without the leading @ is rejected here, before any command is created or
				' anything is sent to the server.
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' Trim removes @ characters from both ends of the name, so the bracketed column
				' name is the parameter name stripped of them.
				astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next
			' With no parameters no WHERE clause is added and every row of the table is loaded.
			' With several, the AND means a row must match all of them.
			If astrWhereClauseParts.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhereClauseParts.ToArray(), " AND ")
			End If
			' If no transaction is given and the connection is closed, the adapter opens it for
			' the fill and closes it again. If a transaction is given, the connection must already
			' be open and the transaction must belong to it.
			Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' The timeout is in seconds and applies to executing this one SELECT.
				scmdCommand.CommandTimeout = 30
				' The caller's own parameter objects are attached to the command, so their names
				' must match the placeholders written into the WHERE clause above.
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
					' Rows go into the DataSet table named "HideCompany", which the adapter
					' creates from the result schema if it is absent. Rows already there are kept,
					' or refreshed by key when the table has a primary key.
					sdaDataAdapter.Fill(dsDataSet, "HideCompany")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			' Rethrown bare so that a thread abort is not turned into the ApplicationException
			' below.
			Throw
		Catch exError As Exception
			' The original exception is kept as InnerException, and its message is prefixed with
			' the method and table name.
			Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Fills the table variable with all columns from the database.
	''' </summary>
	Friend Shared Sub FillSort( _
				ByVal dsDataSet As System.Data.DataSet, _
				ByVal strOrderBy As String, _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
				ParamArray aspParams() As SqlParameter)

		' The WHERE clause is built exactly as in Fill; the only addition is the validated ORDER
		' BY appended after it.
		Try
			Dim strSQL As String
			Dim astrWhereClauseParts As New List(Of String)
			Dim spParameter As SqlParameter

			strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"

			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next
			If astrWhereClauseParts.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhereClauseParts.ToArray(), " AND ")
			End If
			' Only column names, each with an optional ASC or DESC, pass, e.g.
			' "[fldHideCompanyName] DESC, fldHideCompanyCode". A quote, semicolon or hyphen throws
			' before any SQL is sent. Nothing is checked as an empty string.
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			' ORDER BY has to come after the WHERE clause. The text appended is whatever
			' OrderByTerm returns for the string that just passed the pattern test.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "HideCompany")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Fills the table variable with all columns from the database.
	''' </summary>
	Friend Shared Sub FillLike( _
				ByVal dsDataSet As System.Data.DataSet, _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
				ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim astrWhereClauseParts As New List(Of String)
			Dim spParameter As SqlParameter

			strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"

			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' Only values whose runtime type is String switch to LIKE, so the caller supplies
				' any wildcards: a value of "Bri%" matches every entry beginning with Bri.
				If TypeOf spParameter.Value Is String Then
					astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					' Numbers, dates, Booleans and DBNull.Value keep the same = comparison that
					' Fill uses.
					astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next
			If astrWhereClauseParts.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhereClauseParts.ToArray(), " AND ")
			End If
			Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "HideCompany")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Fills the table variable with all columns from the database.
	''' </summary>
	Friend Shared Sub FillLikeSort( _
				ByVal dsDataSet As System.Data.DataSet, _
				ByVal strOrderBy As String, _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
				ParamArray aspParams() As SqlParameter)

		' Combines FillLike's LIKE-or-equals conditions with FillSort's validated ORDER BY.
		Try
			Dim strSQL As String
			Dim astrWhereClauseParts As New List(Of String)
			Dim spParameter As SqlParameter

			strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany]"

			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				If TypeOf spParameter.Value Is String Then
					astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next
			If astrWhereClauseParts.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhereClauseParts.ToArray(), " AND ")
			End If
			' A Nothing sort string is tested as an empty string, but OrderByTerm then receives
			' the original value, Nothing included.
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "HideCompany")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Fills the table variable with all columns from the database.
	''' </summary>
	Friend Shared Sub Fill( _
				ByVal dsDataSet As System.Data.DataSet, _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
				ByVal lngfldHideCompanyID As Long)

		' Used when the key is passed as a Long rather than as parameters; it always filters on
		' fldHideCompanyID alone.
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] FROM [HideCompany] WHERE [fldHideCompanyID] = @fldHideCompanyID"

			Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long argument, so the key is sent as
				' bigint.
				scmdCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
				Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "HideCompany")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Deletes the specified rows from the table in the database
	''' </summary>
	Friend Shared Sub Delete(ByVal lngfldHideCompanyID As Long)

		Try
			Dim strSQL As String

			strSQL = "DELETE FROM [HideCompany] WHERE [fldHideCompanyID] = @fldHideCompanyID"

			' Opens a fresh connection from the shared connection string, so this delete is
			' outside any caller transaction and takes effect as soon as the statement runs.
			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdCommand As New SqlCommand(strSQL, scnConnection)
					scmdCommand.CommandTimeout = 30
					scmdCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
					' ExecuteNonQuery returns the number of rows removed, but the count is
					' discarded, so a key that matches no row passes without an error.
					scmdCommand.ExecuteNonQuery()
				End Using
				' The Using block would also close the connection on dispose, which covers the
				' path where ExecuteNonQuery throws.
				scnConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Delete: Error deleting data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Deletes the specified rows from the table in the database
	''' </summary>
	Friend Shared Sub Delete(ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim astrWhereClauseParts As New List(Of String)
			Dim spParameter As SqlParameter

			strSQL = "DELETE FROM [HideCompany]"

			' The connection is opened before the parameter names are checked. A bad name
			' therefore throws with the connection open, and leaving the Using block releases it.
			Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnConnection.Open()

				For Each spParameter In aspParams
					If Not spParameter.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
					End If
					astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				Next
				' With an empty parameter list the statement stays "DELETE FROM [HideCompany]" and
				' removes every row of the table.
				If astrWhereClauseParts.Count > 0 Then
					strSQL &= " WHERE " & Join(astrWhereClauseParts.ToArray(), " AND ")
				End If
				Using scmdCommand As New SqlCommand(strSQL, scnConnection)
					scmdCommand.CommandTimeout = 30
					scmdCommand.Parameters.AddRange(aspParams)
					' As in the key overload, the affected row count is discarded.
					scmdCommand.ExecuteNonQuery()
				End Using
				scnConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Delete: Error deleting data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Deletes the specified rows from the table in the database
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldHideCompanyID As Long)

		Try
			Dim strSQL As String

			strSQL = "DELETE FROM [HideCompany] WHERE [fldHideCompanyID] = @fldHideCompanyID"

			' No transaction is set on the command, so the caller's connection must already be
			' open and have no pending local transaction; otherwise ExecuteNonQuery throws. The
			' connection is left open afterwards.
			Using scmdCommand As New SqlCommand(strSQL, scConnection)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
				' The delete commits on its own as soon as it runs, since no transaction is
				' involved.
				scmdCommand.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Delete: Error deleting data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Deletes the specified rows from the table in the database
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim astrWhereClauseParts As New List(Of String)
			Dim spParameter As SqlParameter

			strSQL = "DELETE FROM [HideCompany]"

			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next
			' As in the overload that opens its own connection, an empty parameter list leaves no
			' WHERE clause and deletes every row, here on the caller's connection.
			If astrWhereClauseParts.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhereClauseParts.ToArray(), " AND ")
			End If
			' The caller's connection must be open and free of a pending local transaction, for
			' the same reason as in the key overload above.
			Using scmdCommand As New SqlCommand(strSQL, scConnection)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				scmdCommand.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Delete: Error deleting data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Deletes the specified rows from the table in the database
	''' </summary>
	Friend Shared Sub Delete( _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
				ByVal lngfldHideCompanyID As Long)

		Try
			Dim strSQL As String

			strSQL = "DELETE FROM [HideCompany] WHERE [fldHideCompanyID] = @fldHideCompanyID"

			' The transaction must belong to this connection. The delete is undone if the caller
			' later rolls the transaction back.
			Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
				scmdCommand.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Delete: Error deleting data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Deletes the specified rows from the table in the database
	''' </summary>
	Friend Shared Sub Delete( _
				ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
				ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim astrWhereClauseParts As New List(Of String)
			Dim spParameter As SqlParameter

			strSQL = "DELETE FROM [HideCompany]"

			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next
			If astrWhereClauseParts.Count > 0 Then
				strSQL &= " WHERE " & Join(astrWhereClauseParts.ToArray(), " AND ")
			End If
			' Same WHERE construction as the other parameter overloads. An empty list deletes
			' every row, within the caller's transaction.
			Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				scmdCommand.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.Delete: Error deleting data from table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Filters the table to a single data row and returns it
	''' </summary>
	Friend Shared Function LookupDataRowFromTable( _
				ByVal dtTable As clsDbHideCompany.clsDtHideCompany, _
				ParamArray aspParams() As SqlParameter) As clsDbHideCompany.clsDrHideCompany

		Dim astrFilterParts As New List(Of String)

		Try
			Dim spParam As SqlParameter
			Dim adrRows() As clsDbHideCompany.clsDrHideCompany

			' The filter is DataTable.Select expression syntax, not SQL, so each value is written
			' into the text as a literal rather than bound as a parameter.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					' The column name is the parameter name minus its first character (Substring
					' here, unlike the Trim used for SQL). Single quotes are doubled, so it's
					' becomes 'it''s'.
					astrFilterParts.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr gives "True" or "False", which the expression parser reads as Boolean
					' literals.
					astrFilterParts.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					' Dates are wrapped in # and written in invariant month/day/year order with
					' seven fractional digits, so the filter parses the same under any current
					' culture.
					astrFilterParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Tested after String, so a numeric-looking string never reaches this branch.
					' Invariant formatting uses a point as the decimal separator: 12.5 becomes
					' "fldHideCompanyWeight1Price = 12.5" even under a comma culture.
					astrFilterParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					' A Guid is compared as quoted text in its default hyphenated form.
					astrFilterParts.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' Any other value type, such as DBNull.Value or a byte array, stops the lookup
					' here; the catch below then wraps this exception like any other.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' With no parameters the filter is an empty string, which Select treats as no filter,
			' so every row qualifies and the first one is returned.
			adrRows = CType(dtTable.Select(String.Join(" AND ", astrFilterParts.ToArray)), clsDbHideCompany.clsDrHideCompany())
			' No match returns Nothing rather than throwing, so callers must test the result
			' before using it.
			If adrRows Is Nothing OrElse adrRows.Length = 0 Then
				Return Nothing
			Else
				' When several rows match, only the first element of the array returned by Select
				' is used.
				Return adrRows(0)
			End If
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbHideCompany.LookupDataRowFromTable: Error filtering data in table ""HideCompany"": " & exError.Message, exError)
		End Try
	End Function

End Class
