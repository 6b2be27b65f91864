Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBoningEntryStatus


#Region " Methods "
#Region " Fill "

	''' <summary>
	''' Gets table data from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="dsDataSet">Dataset to retrieve data to.</param>
	''' <param name="strOrderBy">Data ordering.</param>
	''' <param name="scConnection">SQL connection to pass.</param>
	''' <param name="stTransaction">SQL transaction to pass.</param>
	''' <param name="aspParams">Parameter filter list. Can be null.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

			' Add parameters.
			For Each spParam In aspParams
				' The name must start with '@' because the same name is used as the placeholder in
				' the SQL text and as the source of the column name.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name is the parameter name with '@' trimmed from both ends, so
				' "@fldBoningEntryStatusActive" gives "[fldBoningEntryStatusActive] =
				' @fldBoningEntryStatusActive". Parameter names must therefore match column names
				' exactly.
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' The conditions are joined with AND, so a row must match every parameter.
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			' strOrderBy is added to the SQL text unchanged and is not a parameter. It must be a
			' valid ORDER BY list such as "[fldBoningEntryStatusDescription] DESC". An empty
			' string leaves the rows unsorted.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' After AddRange the parameter objects belong to this command's collection. Passing
			' the same objects to another command throws, so callers must create new parameters
			' for each call.
			Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)

				' The timeout is in seconds.
				cmdDb.CommandTimeout = 30
				' Add parameters.
				cmdDb.Parameters.AddRange(aspParams)

				' Create the adapter to the database.
				Using adpDb As New SqlDataAdapter(cmdDb)

					' Fill the given table in the dataset with data from the database.
					adpDb.Fill(dsDataSet, "BoningEntryStatus")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			' ThreadAbortException is rethrown unchanged so its type is not hidden inside an
			' ApplicationException.
			Throw

		Catch ex As Exception

			' The original exception is kept as InnerException. Every fill overload uses the
			' prefix "Fill" in its message.
			Throw New ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data" & _
				" from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Gets table data from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="dsDataSet">Dataset to retrieve data to.</param>
	''' <param name="scConnection">SQL connection to pass.</param>
	''' <param name="stTransaction">SQL transaction to pass.</param>
	''' <param name="aspParams">Parameter wildcard filter list. Can be null.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

			' Add parameters.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only string values are compared with LIKE, and all other types use equality.
				' LikeParamfldBoningEntryStatusDescription supplies the % wildcards. A plain
				' description parameter is also a string, so it is matched with LIKE here too.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' The conditions are joined with AND, so a row must match every parameter.
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdDb.CommandTimeout = 30
				' Add parameters.
				cmdDb.Parameters.AddRange(aspParams)

				' Create the adapter to the database.
				Using adpDb As New SqlDataAdapter(cmdDb)

					' Fill the given table in the dataset with data from the database.
					adpDb.Fill(dsDataSet, "BoningEntryStatus")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data" & _
			  " from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Gets table data from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="dsDataSet">Dataset to retrieve data to.</param>
	''' <param name="strOrderBy">Data ordering.</param>
	''' <param name="scConnection">SQL connection to pass.</param>
	''' <param name="stTransaction">SQL transaction to pass.</param>
	''' <param name="aspParams">Parameter wildcard filter list. Can be null.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

			' Add parameters.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdDb.CommandTimeout = 30
				' Add parameters.
				cmdDb.Parameters.AddRange(aspParams)

				' Create the adapter to the database.
				Using adpDb As New SqlDataAdapter(cmdDb)

					' Fill the given table in the dataset with data from the database.
					adpDb.Fill(dsDataSet, "BoningEntryStatus")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data" & _
			  " from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Gets table data from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="dsDataSet">Dataset to retrieve data to.</param>
	''' <param name="scConnection">SQL connection to pass.</param>
	''' <param name="stTransaction">SQL transaction to pass.</param>
	''' <param name="lngfldBoningEntryStatusID">Key parameter.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	ByVal lngfldBoningEntryStatusID As Int64)

		Try
			Dim strSQL As String
			' The key value is passed as an Int64, so its type is inferred as BigInt.
			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

			Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdDb.CommandTimeout = 30
				' Add parameters.
				cmdDb.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)

				' Create the adapter to the database.
				Using adpDb As New SqlDataAdapter(cmdDb)

					' Fill the given table in the dataset with data from the database.
					adpDb.Fill(dsDataSet, "BoningEntryStatus")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data" & _
			  " from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub

#End Region
#Region " Delete "

	''' <summary>
	''' Delete a record from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="lngfldBoningEntryStatusID">Key parameter.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub Delete(ByVal lngfldBoningEntryStatusID As Int64)

		Try
			Dim strSQL As String
			strSQL = "DELETE FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

			' This overload opens its own connection, so the delete runs outside any transaction
			' the caller holds.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdDb As New SqlCommand(strSQL, scConnection)
					cmdDb.CommandTimeout = 30

					' Add parameters.
					cmdDb.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)

					' Perform the query.
					cmdDb.ExecuteNonQuery()
				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.Delete: Error deleting data" & _
			  " from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Delete a record from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="aspParams">Parameter filter list. Can be null.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

		' With no parameters no WHERE clause is added, and the statement applies to every row in
		' the table.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "DELETE FROM [BoningEntryStatus]"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' The connection is opened before the parameter names are checked. A bad name
				' throws after the open, and the Using block still closes the connection.
				scConnection.Open()

				' Add parameters.
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				Next
				If strWhere.Count > 0 Then
					strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
				End If

				Using cmdDb As New SqlCommand(strSQL, scConnection)
					cmdDb.CommandTimeout = 30

					' Add parameters.
					cmdDb.Parameters.AddRange(aspParams)

					' Perform the query.
					cmdDb.ExecuteNonQuery()
				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.Delete: Error deleting data" & _
			  " from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Delete a record from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="scConnection">SQL connection to pass.</param>
	''' <param name="lngfldBoningEntryStatusID">Key parameter.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		 ByVal lngfldBoningEntryStatusID As Int64)

		Try
			Dim strSQL As String
			strSQL = "DELETE FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

			' The caller's connection must already be open. ExecuteNonQuery throws if the
			' connection has a pending local transaction that is not set on this command.
			Using cmdDb As New SqlCommand(strSQL, scConnection)
				cmdDb.CommandTimeout = 30

				' Add parameters.
				cmdDb.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)

				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.Delete: Error deleting data" & _
			  " from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Delete a record from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="scConnection">SQL connection to pass.</param>
	''' <param name="aspParams">Parameter filter list. Can be null.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter)

		' With no parameters no WHERE clause is added, and the statement applies to every row in
		' the table.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "DELETE FROM [BoningEntryStatus]"

			' Add parameters.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using cmdDb As New SqlCommand(strSQL, scConnection)
				cmdDb.CommandTimeout = 30

				' Add parameters.
				cmdDb.Parameters.AddRange(aspParams)

				' Perform the query.
				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.Delete: Error deleting data" & _
			  " from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Delete a record from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="scConnection">SQL connection to pass.</param>
	''' <param name="stTransaction">SQL transaction to pass.</param>
	''' <param name="lngfldBoningEntryStatusID">Key parameter.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
	  ByVal stTransaction As SqlTransaction, _
	  ByVal lngfldBoningEntryStatusID As Int64)

		Try
			Dim strSQL As String
			strSQL = "DELETE FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

			' The command is enlisted in the caller's transaction, so the delete commits or rolls
			' back with it.
			Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				' Add parameters.
				cmdDb.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)

				' Perform the query.
				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.Delete: Error deleting data" & _
			  " from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Delete a record from the table [BoningEntryStatus].
	''' </summary>
	''' <param name="scConnection">SQL connection to pass.</param>
	''' <param name="stTransaction">SQL transaction to pass.</param>
	''' <param name="aspParams">Parameter filter list. Can be null.</param>
	''' <exception cref="ApplicationException">Thrown when errors occur.</exception>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		' With no parameters no WHERE clause is added, and the statement applies to every row in
		' the table.
		Try
			Dim strSQL As String
			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter

			strSQL = "DELETE FROM [BoningEntryStatus]"

			' Add parameters.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				' Add parameters.
				cmdDb.Parameters.AddRange(aspParams)

				' Perform the query.
				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.Delete: Error deleting data" & _
			  " from table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Sub

#End Region
#Region " Select Filter "

	''' <summary>
	''' Selects a single record from a table of type [clsDbBoningEntryStatus.clsDtBoningEntryStatus].
	''' </summary>
	''' <param name="dtTable">Table to retrieve data from.</param>
	''' <param name="aspParams">Parameter filter list. Cannot be null.</param>
	''' <returns>DataRow else if not found, returns Nothing (VB.NET) / null (C#).</returns>
	''' <remarks>Throws an exception if errors occur.</remarks>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtBoningEntryStatus, _
	  ByVal ParamArray aspParams() As SqlParameter) As clsDrBoningEntryStatus
		Dim strFilter As New Generic.List(Of String)

		Try
			For Each pParameter As SqlParameter In aspParams
				If Not pParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)
				End If
				If TypeOf pParameter.Value Is String Then
					' Single quotes are doubled for the DataTable.Select expression, so the value
					' O'Neil becomes "fldBoningEntryStatusDescription = 'O''Neil'". Substring(1)
					' removes only the leading '@'.
					strFilter.Add(pParameter.ParameterName.Substring(1) & " = '" & CStr(pParameter.Value).Replace("'", "''") & "'")
				ElseIf TypeOf pParameter.Value Is Boolean Then
					' CStr of a Boolean gives "True" or "False", and Select expressions accept
					' those as Boolean literals.
					strFilter.Add(pParameter.ParameterName.Substring(1) & " = " & CStr(CBool(pParameter.Value)))
				ElseIf TypeOf pParameter.Value Is DateTime Then
					' The value is formatted with the invariant culture, so the filter text does
					' not depend on the thread culture.
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pParameter.Value))
				ElseIf IsNumeric(pParameter.Value) Then
					' The value is formatted with the invariant culture, so the decimal separator
					' is always '.' whatever the thread culture is.
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pParameter.ParameterName.Substring(1) & " = {0}", pParameter.Value))
				ElseIf TypeOf pParameter.Value Is Guid Then
					strFilter.Add(pParameter.ParameterName.Substring(1) & " = '" & pParameter.Value.ToString & "'")
				Else
					' Any other type is rejected here, including DBNull. A value of Nothing fails
					' on GetType, and that error is wrapped by the outer handler.
					Throw New ApplicationException("Cannot select by data type '" & pParameter.Value.GetType.ToString & "' on field [" & pParameter.ParameterName.Substring(1) & "]")
				End If
			Next

			Dim drFound() As clsDrBoningEntryStatus
			' With no parameters the filter string is empty, and DataTable.Select returns every
			' row.
			drFound = dtTable.Select(String.Join(" AND ", strFilter.ToArray))

			If drFound Is Nothing OrElse drFound.Length = 0 Then
				Return Nothing
			Else
				' Only the first matching row is returned, and any further matches are ignored.
				' Nothing means no row matched.
				Return drFound(0)
			End If

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.LookupDataRowFromTable: Error filtering data in table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Selects a set of records from a table of type [clsDbBoningEntryStatus.clsDtBoningEntryStatus].
	''' </summary>
	''' <param name="dtTable">Table to retrieve data from.</param>
	''' <param name="aspParams">Parameter filter list. Cannot be null.</param>
	''' <returns>clsDtBoningEntryStatus. Throws and exception if errors occur.</returns>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtBoningEntryStatus, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntryStatus
		Dim dtnew As clsDtBoningEntryStatus
		Dim strFilter As New Generic.List(Of String)

		Try
			dtnew = New clsDtBoningEntryStatus

			For Each pParameter As SqlParameter In aspParams
				If Not pParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParameter.ParameterName)
				End If
				If TypeOf pParameter.Value Is String Then
					strFilter.Add(pParameter.ParameterName.Substring(1) & " = '" & CStr(pParameter.Value).Replace("'", "''") & "'")
				ElseIf TypeOf pParameter.Value Is Boolean Then
					strFilter.Add(pParameter.ParameterName.Substring(1) & " = " & CStr(CBool(pParameter.Value)))
				ElseIf TypeOf pParameter.Value Is DateTime Then
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pParameter.Value))
				ElseIf IsNumeric(pParameter.Value) Then
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pParameter.ParameterName.Substring(1) & " = {0}", pParameter.Value))
				ElseIf TypeOf pParameter.Value Is Guid Then
					strFilter.Add(pParameter.ParameterName.Substring(1) & " = '" & pParameter.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & pParameter.Value.GetType.ToString & "' on field [" & pParameter.ParameterName.Substring(1) & "]")
				End If
			Next

			Dim drFound() As clsDrBoningEntryStatus
			drFound = dtTable.Select(String.Join(" AND ", strFilter.ToArray))

			If Not drFound Is Nothing Then
				For Each drTemp As clsDrBoningEntryStatus In drFound
					' ImportRow copies each row, with its values and row state, into the new
					' table. The source table is left unchanged.
					dtnew.ImportRow(drTemp)
				Next
			End If

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbBoningEntryStatus.LookupDataTableFromTable: Error filtering data in table ""BoningEntryStatus"": " & ex.Message, ex)

		End Try

		' Control only reaches this line on success. When nothing matches, the result is an empty
		' table rather than Nothing.
		Return dtnew

	End Function

#End Region
#Region " Create Param "

	''' <summary>
	''' Initialises a parameter for the column [fldBoningEntryStatusID].
	''' Represents a value to compare to on the table column [BoningEntryStatus].[fldBoningEntryStatusID].
	''' </summary>
	Friend Shared Function ParamfldBoningEntryStatusID(ByVal lngfldBoningEntryStatusID As Long) As SqlParameter

		Dim spParam As New SqlParameter

		spParam.ParameterName = "@fldBoningEntryStatusID"
		' BigInt matches the Int64 key that the key-based Fill and Delete overloads take.
		spParam.SqlDbType = SqlDbType.BigInt
		spParam.Value = lngfldBoningEntryStatusID

		Return spParam
	End Function

	''' <summary>
	''' Initialises a parameter for the column [fldBoningEntryStatusDescription].
	''' Represents a value to compare to on the table column [BoningEntryStatus].[fldBoningEntryStatusDescription].
	''' </summary>
	Friend Shared Function ParamfldBoningEntryStatusDescription(ByVal strfldBoningEntryStatusDescription As String) As SqlParameter

		Dim spParam As New SqlParameter

		spParam.ParameterName = "@fldBoningEntryStatusDescription"
		spParam.SqlDbType = SqlDbType.VarChar
		spParam.Value = strfldBoningEntryStatusDescription

		Return spParam
	End Function

	''' <summary>
	''' Initialises a parameter for the column [fldBoningEntryStatusDescription].
	''' Represents a wildcard value to compare to on the table column [BoningEntryStatus].[fldBoningEntryStatusDescription].
	''' </summary>
	Friend Shared Function LikeParamfldBoningEntryStatusDescription(ByVal strfldBoningEntryStatusDescription As String) As SqlParameter

		Dim spParam As New SqlParameter

		spParam.ParameterName = "@fldBoningEntryStatusDescription"
		spParam.SqlDbType = SqlDbType.VarChar
		' A literal %, _ or [ is escaped as [%], [_] or [[] before the value is wrapped in
		' wildcards, so "50%" becomes "%50[%]%" and matches any description that contains "50%".
		spParam.Value = "%" & EscapeLikeWildcards(strfldBoningEntryStatusDescription) & "%"

		Return spParam
	End Function

	''' <summary>
	''' Initialises a parameter for the column [fldBoningEntryStatusActive].
	''' Represents a value to compare to on the table column [BoningEntryStatus].[fldBoningEntryStatusActive].
	''' </summary>
	Friend Shared Function ParamfldBoningEntryStatusActive(ByVal blnfldBoningEntryStatusActive As Boolean) As SqlParameter

		Dim spParam As New SqlParameter

		spParam.ParameterName = "@fldBoningEntryStatusActive"
		' Bit carries the Boolean value. Because it is not a string, FillLike compares it with
		' equality.
		spParam.SqlDbType = SqlDbType.Bit
		spParam.Value = blnfldBoningEntryStatusActive

		Return spParam
	End Function

#End Region
#End Region ' Methods


#Region " Nested Classes "

	''' <summary>
	''' Represents the strongly named DataTable class [clsDtBoningEntryStatus].
	''' </summary>
	Partial Friend Class clsDtBoningEntryStatus
		Inherits TypedTableBase(Of clsDrBoningEntryStatus)

#Region " Schema "

		Private m_dcfldBoningEntryStatusID As DataColumn
		Private m_dcfldBoningEntryStatusDescription As DataColumn
		Private m_dcfldBoningEntryStatusActive As DataColumn

#End Region ' Schema

#Region " Constructors "

		''' <summary>
		''' Initialises a new instance of the [clsDtBoningEntryStatus] class.
		''' </summary>
		Public Sub New()
			' The name matches the table name that the Fill methods pass to SqlDataAdapter.Fill.
			Me.TableName = "BoningEntryStatus"
			' BeginInit and EndInit bracket the setup call so the table treats it as
			' initialisation.
			Me.BeginInit()
			InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Initialises a new typed instance of the [clsDtBoningEntryStatus] class.
		''' </summary>
		''' <param name="table">DataTable to base the typed table on.</param>
		Friend Sub New(ByVal table As DataTable)
			Me.TableName = table.TableName
			' CaseSensitive, Locale and Namespace are copied only when they differ from the
			' DataSet's values, so otherwise the table keeps inheriting them from the DataSet. The
			' source table must belong to a DataSet, or these checks fail.
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then
				Me.Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' Initialises a new typed instance of the [clsDtBoningEntryStatus] class.
		''' </summary>
		''' <param name="info">Serialisation information.</param>
		''' <param name="context">Streaming context.</param>
		Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
			ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			' The base deserialisation runs first, and InitVars is called only after the columns
			' have been restored.
			InitVars()
		End Sub

#End Region ' Constructors

#Region " Column Properties "

		''' <summary>
		''' Get the [clsDtBoningEntryStatus.fldBoningEntryStatusID] column.
		''' </summary>
		Public ReadOnly Property fldBoningEntryStatusIDColumn() As DataColumn
			Get
				Return m_dcfldBoningEntryStatusID
			End Get
		End Property

		''' <summary>
		''' Get the [clsDtBoningEntryStatus.fldBoningEntryStatusDescription] column.
		''' </summary>
		Public ReadOnly Property fldBoningEntryStatusDescriptionColumn() As DataColumn
			Get
				Return m_dcfldBoningEntryStatusDescription
			End Get
		End Property

		''' <summary>
		''' Get the [clsDtBoningEntryStatus.fldBoningEntryStatusActive] column.
		''' </summary>
		Public ReadOnly Property fldBoningEntryStatusActiveColumn() As DataColumn
			Get
				Return m_dcfldBoningEntryStatusActive
			End Get
		End Property

#End Region ' Column Properties

#Region " Properties "

		''' <summary>
		''' Get the count of items in the collection. Read only.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' Get item by index from the collection. Read only, strongly typed.
		''' </summary>
		''' <param name="index">Index of row to get.</param>
		''' <returns>clsDrBoningEntryStatus with the given index.</returns>
		Default Public ReadOnly Property Item(ByVal index As Int32) As clsDrBoningEntryStatus
			Get
				' An index outside 0 to Count - 1 throws. A row that is not a
				' clsDrBoningEntryStatus fails the DirectCast.
				Return DirectCast(Me.Rows(index), clsDrBoningEntryStatus)
			End Get
		End Property

#End Region ' Properties 

#Region " Events "

		Public Event BoningEntryStatusRowChanging As BoningEntryStatusRowChangeEventHandler

#End Region ' Events

	End Class

#End Region

End Class
