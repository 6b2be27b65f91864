' Loads the two columns fldMSAUOSS and fldMSAOSSC of the MSAUOSS table into a DataSet table named
' "MSAUOSS" through shared overloads that differ in three ways. The connection is either opened
' here from Connection.PcsConnectionString or supplied by the caller, optionally with its
' transaction. Rows are either unfiltered, matched by equality on every parameter, matched by LIKE
' on string-valued parameters, or matched on one integer key. A validated ORDER BY may also be
' appended. Each overload builds the SELECT text, adds any WHERE clause derived from parameter
' names, checks sort text against SortListPattern and then runs a SqlDataAdapter. Failures other
' than thread aborts come back as an ApplicationException that wraps the original.
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbMSAUOSS
	''' <summary>
	''' Runs inside the caller's transaction, so scConnection must be open and stTransaction must
	''' belong to it; nothing here opens, closes, commits or rolls back. Unlike the Fill overloads,
	''' it creates and returns a fresh clsDsMSAUOSS instead of filling a DataSet the caller passes
	''' in. Filtering follows the FillLike rules: string values are compared with LIKE and other
	''' values with =, all joined by AND.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() as SqlClient.SqlParameter) As clsDsMSAUOSS
		Dim dsData As clsDsMSAUOSS
		' Holds one condition per parameter, joined with AND below; it stays empty when no
		' parameters are passed, which leaves the query unfiltered.
		Dim alstWhere As New List(Of String)
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			' Each parameter name serves as both the placeholder and the column name, so a
			' parameter must be named after a real column such as @fldMSAOSSC; any other name
			' produces SQL that the server rejects when the command runs.
			For Each spParam In aspParams
				' Names without the leading @ are refused before any SQL is built, because the
				' same text is spliced into the statement as the placeholder.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Only a value that is a String at call time gets LIKE; DBNull, Nothing or a
				' numeric value falls through to =. The caller supplies any wildcards: a value of
				' "AB%" matches rows whose column starts with AB, while "AB" alone behaves like an
				' exact match.
				If TypeOf spParam.Value Is String Then
					' Trim removes @ characters from both ends, so "@fldMSAOSSC" yields
					' "[fldMSAOSSC] LIKE @fldMSAOSSC".
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			' For example, @fldMSAUOSS = 5 and @fldMSAOSSC = "X%" give "FROM [MSAUOSS] WHERE
			' [fldMSAUOSS] = @fldMSAUOSS AND [fldMSAOSSC] LIKE @fldMSAOSSC".
			If alstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			' The transaction must be attached here because SqlClient refuses to execute a command
			' on a connection with a pending local transaction unless the command carries that
			' transaction.
			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' The timeout is in seconds, and every overload in this class uses the same 30.
				cmdTemp.CommandTimeout = 30
				' The caller's own SqlParameter objects are added, and a SqlParameter can belong
				' to only one command's collection, so the same instances cannot be passed to
				' another call.
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					' The dataset is created just before Fill, so any earlier failure leaves
					' nothing to return and the wrapped exception propagates instead.
					dsData = New clsDsMSAUOSS
					' Rows go into the table named "MSAUOSS", and every method here uses that same
					' table name, so callers find the rows under it.
					daTemp.Fill(dsData, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts are rethrown unchanged so the general handler below does not wrap them
			' into an ApplicationException.
			Throw
		Catch ex As Exception
			' The inner exception keeps the original SqlException or other error with its stack
			' trace, and its message is also copied into the new message.
			Throw New ApplicationException("clsDbMSAUOSS.GetRecord: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try

		Return dsData
	End Function
	''' <summary>
	''' Loads every row of the table with no filter or ordering, over a connection that is opened
	''' and disposed within this call, so it takes no part in any transaction the caller holds.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			Using cnPlantControlSystem As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' Opened explicitly so the adapter uses this already open connection; the Using
				' block disposes it even when Fill throws, so the Close below only runs on
				' success.
				cnPlantControlSystem.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnPlantControlSystem)
					cmdTemp.CommandTimeout = 30
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						' Fill appends rows to an existing "MSAUOSS" table or creates it if
						' absent; unless that table has a primary key, calling twice adds the same
						' rows twice.
						daTemp.Fill(dsDataSet, "MSAUOSS")
					End Using
				End Using
				cnPlantControlSystem.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same as the parameterless Fill, but adds an ORDER BY built from caller text, which is
	''' validated before any connection is opened.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			' The sort text is spliced into the SQL, so only column names, each with an
			' optional ASC or DESC, pass. "[fldMSAOSSC] DESC, fldMSAUOSS" is accepted; quotes,
			' semicolons, parentheses or dashes are rejected. An empty string fails the +
			' quantifier, and Nothing makes IsMatch throw, which the catch below wraps.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' With no WHERE clause, the sort follows the FROM directly; "fldMSAOSSC DESC" gives
			' "SELECT ... FROM [MSAUOSS] ORDER BY fldMSAOSSC DESC".
			strSQL &= " ORDER BY " & strOrderBy

			Using cnPlantControlSystem As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPlantControlSystem.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnPlantControlSystem)
					cmdTemp.CommandTimeout = 30
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "MSAUOSS")
					End Using
				End Using
				cnPlantControlSystem.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Filters with equality only, whatever the value type, so strings are matched exactly rather
	''' than with LIKE; with no parameters it returns every row.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim alstWhere As New List(Of String)

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' A parameter whose Value is DBNull produces "= NULL", which matches no rows under
				' standard ANSI_NULLS comparison, so this overload does not select rows by a NULL
				' column.
				alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam

			If alstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			Using cnPlantControlSystem As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPlantControlSystem.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnPlantControlSystem)
					cmdTemp.CommandTimeout = 30
					cmdTemp.Parameters.AddRange(aspParams)
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "MSAUOSS")
					End Using
				End Using
				cnPlantControlSystem.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Combines the equality filter with a validated ORDER BY; the WHERE clause is assembled first
	''' because SQL requires it to come before ORDER BY.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim alstWhere As New List(Of String)

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam

			If alstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			' The sort is checked after the parameter loop, so a bad parameter name is reported
			' before bad sort text; both are then wrapped again by the catch below.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cnPlantControlSystem As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPlantControlSystem.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnPlantControlSystem)
					cmdTemp.CommandTimeout = 30
					cmdTemp.Parameters.AddRange(aspParams)
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "MSAUOSS")
					End Using
				End Using
				cnPlantControlSystem.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Applies the same filter rules as GetRecordLike, but on a connection opened here and into the
	''' caller's DataSet rather than a new one.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim alstWhere As New List(Of String)

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The choice is made per parameter, so a single call can mix LIKE and =
				' conditions.
				If TypeOf spParam.Value Is String Then
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If alstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			Using cnPlantControlSystem As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPlantControlSystem.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnPlantControlSystem)
					cmdTemp.CommandTimeout = 30
					cmdTemp.Parameters.AddRange(aspParams)
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "MSAUOSS")
					End Using
				End Using
				cnPlantControlSystem.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim alstWhere As New List(Of String)

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If alstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cnPlantControlSystem As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPlantControlSystem.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnPlantControlSystem)
					cmdTemp.CommandTimeout = 30
					cmdTemp.Parameters.AddRange(aspParams)
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "MSAUOSS")
					End Using
				End Using
				cnPlantControlSystem.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Fetches rows whose fldMSAUOSS equals the given integer, so no parameter array, name check or
	''' WHERE assembly is involved. A value with no matching row adds nothing and leaves existing
	''' rows in the DataSet as they were.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		 ByVal intfldMSAUOSS As Integer)
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS] " & _
					"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			Using cnPlantControlSystem As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				cnPlantControlSystem.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnPlantControlSystem)
					cmdTemp.CommandTimeout = 30
					' AddWithValue infers SqlDbType.Int from the Integer argument, and its name
					' matches the placeholder fixed in the WHERE text.
					cmdTemp.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "MSAUOSS")
					End Using
				End Using
				cnPlantControlSystem.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Single-key lookup with a validated ORDER BY appended after the fixed WHERE clause.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		 ByVal intfldMSAUOSS As Integer)
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS] " & _
					"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL = strSQL & " ORDER BY " & strOrderBy

			Using cnPlantControlSystem As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				cnPlantControlSystem.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnPlantControlSystem)
					cmdTemp.CommandTimeout = 30
					cmdTemp.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "MSAUOSS")
					End Using
				End Using
				cnPlantControlSystem.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Uses a connection owned by the caller and never opens or closes it here: if the connection
	''' is closed, SqlDataAdapter.Fill opens it for the call and closes it afterwards, and if it is
	''' open it stays open. No transaction is attached, so a connection with a pending transaction
	''' needs the overload that takes one.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdTemp.CommandTimeout = 30
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					daTemp.Fill(dsDataSet, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Caller-connection version of the sorted full read; the connection rules of the overload
	''' above apply.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdTemp.CommandTimeout = 30
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					daTemp.Fill(dsDataSet, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Caller-connection counterpart of the equality-filtered Fill, with the same parameter naming
	''' rules and the same connection handling as the unfiltered caller-connection overload.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim alstWhere As New List(Of String)

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam

			If alstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					daTemp.Fill(dsDataSet, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Applies the equality filter and the validated sort on the caller's connection, in the same
	''' order as the self-connected FillSort: WHERE first, then ORDER BY.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim alstWhere As New List(Of String)

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam

			If alstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					daTemp.Fill(dsDataSet, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' LIKE-capable filter on the caller's connection without a transaction; GetRecordLike is the
	''' counterpart that takes a transaction and returns a new dataset.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim alstWhere As New List(Of String)

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If alstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					daTemp.Fill(dsDataSet, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Adds the validated ORDER BY to the caller-connection LIKE filter; an invalid sort text is
	''' caught only after the parameter names have passed.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim alstWhere As New List(Of String)

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If alstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					daTemp.Fill(dsDataSet, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Integer-key lookup on the caller's connection; the key is always sent as a parameter and
	''' never spliced into the SQL text.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal intfldMSAUOSS As Integer)
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS] " & _
					"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					daTemp.Fill(dsDataSet, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Integer-key lookup with a validated sort on the caller's connection; the sort is appended
	''' after the fixed WHERE clause.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
		 ByVal intfldMSAUOSS As Integer)
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS] " & _
					"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL = strSQL & " ORDER BY " & strOrderBy

			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					daTemp.Fill(dsDataSet, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' The only overload that fills a caller's DataSet inside a transaction; it reads the whole
	''' table and sees changes that the transaction has made but not yet committed.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
					"[fldMSAUOSS], " & _
					"[fldMSAOSSC] " & _
					"FROM [MSAUOSS]"

			' Same precondition as GetRecordLike: the connection must already be open and the
			' transaction must have been started on it.
			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					daTemp.Fill(dsDataSet, "MSAUOSS")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try
	End Sub


End Class
