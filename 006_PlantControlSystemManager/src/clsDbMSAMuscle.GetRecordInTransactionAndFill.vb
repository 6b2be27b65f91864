' Reads rows of the MSAMuscle table into DataSets. Every query selects the same fixed column list
' and differs only in its filter, its sort and the connection it runs on. Methods that take a
' SqlConnection and SqlTransaction run on the caller's connection inside that transaction and
' return a new clsDsMSAMuscle. The Fill family opens its own connection from
' modGlobals.Connection.PcsConnectionString and loads rows into a DataSet the caller owns. Filters
' come from SqlParameter objects whose names, minus the leading '@', double as column names. Every
' failure except a thread abort is rewrapped as an ApplicationException that keeps the original as
' InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMuscle

	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle
		Try
			Dim strSQL As String
			'
			' Add where conditions from aspParams
			'
			Dim alstWhere As New List(Of String)
			Dim pr As SqlParameter
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle]"


			' The name check runs before any SQL is sent, so one bad name aborts the whole call.
			' Its ApplicationException is caught by the outer Catch and rewrapped, so callers find
			' this message in InnerException.
			For Each pr In aspParams
				If Not pr.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				If TypeOf pr.Value Is String Then
					' Trim strips '@' from both ends of the name, so @fldMSAMuscleCode yields the
					' column [fldMSAMuscleCode], while the placeholder keeps the full name that
					' AddRange binds below.
					alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pr.ParameterName)
				Else
					' Non-string values, including Nothing and DBNull, land here, so they compare
					' with = and never get pattern matching.
					alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
				End If
			Next
			If alstWhere.Count > 0 Then
				' Conditions are ANDed, so a row must satisfy every parameter; a String parameter
				' @a and an Integer parameter @b give WHERE [a] LIKE @a AND [b] = @b.
				strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
			End If
			' strOrderBy is appended as given.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			'
			' Fill data set
			'
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' The timeout is in seconds; a query that runs longer raises a SqlException, which
				' the outer Catch rewraps.
				cmdToExecute.CommandTimeout = 30
				' The caller's SqlParameter objects themselves are attached to this command, and a
				' SqlParameter can belong to only one parameter collection at a time, so each call
				' needs instances not already held by another command.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					' The result is created just before Fill; if Fill throws, the exception leaves
					' the function and no partly filled data set is returned.
					GetDataSetLikeSort = New clsDsMSAMuscle
					' SqlDataAdapter.Fill opens a closed connection itself and closes it again
					' afterwards, but leaves an already open one open; when a transaction is
					' passed, scConnection must be the open connection that transaction belongs
					' to.
					daAdapter.Fill(GetDataSetLikeSort, "MSAMuscle")
				End Using
			End Using
		Catch exc As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so that it is not hidden inside an
			' ApplicationException.
			Throw
		Catch exc As Exception
			' The wrapper keeps the original exception as InnerException, so code that catches
			' SqlException directly will not match at this level.
			Throw New System.ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Loads the rows whose code equals strfldMSAMuscleCode, always with = and never LIKE, on the
	''' caller's connection and transaction; an unknown code yields zero rows rather than an error.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldMSAMuscleCode As String) As clsDsMSAMuscle
		Try
			Dim strSQL As String
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle] " & _
				"WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

			'
			' Fill data set
			'
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' AddWithValue infers NVarChar from the String. A Nothing code leaves the
				' parameter value null, which SqlClient treats as not supplied, so the query fails
				' and the failure is rewrapped below.
				cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataSet = New clsDsMSAMuscle
					daAdapter.Fill(GetDataSet, "MSAMuscle")
				End Using
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Same SQL text and parameter binding as GetDataSet; both return a fresh clsDsMSAMuscle
	''' holding the matching rows, which is empty when the code is absent.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldMSAMuscleCode As String) As clsDsMSAMuscle
		Try
			Dim strSQL As String
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle] " & _
				"WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

			'
			' Fill data set
			'
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetRecord = New clsDsMSAMuscle
					daAdapter.Fill(GetRecord, "MSAMuscle")
				End Using
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.GetRecord: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Function
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle
		Try
			Dim strSQL As String
			Dim pr As SqlParameter
			'
			' Add where conditions from aspParams
			'
			Dim alstWhere As New List(Of String)
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle]"

			For Each pr In aspParams
				If Not pr.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				' For example, @fldMSAMuscleIndex with the value 3 adds [fldMSAMuscleIndex] =
				' @fldMSAMuscleIndex.
				alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
			Next
			If alstWhere.Count > 0 Then
				' With no parameters the WHERE clause is left out, and the result holds every row
				' of the table.
				strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
			End If
			'
			' Fill data set
			'
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' The placeholders written into the WHERE clause resolve against these same
				' objects, so the names used to build the clause and the bound names are always
				' identical.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetRecord = New clsDsMSAMuscle
					daAdapter.Fill(GetRecord, "MSAMuscle")
				End Using
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.GetRecord: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Function

	''' <summary>
	''' Same LIKE-or-equals filtering as GetDataSetLikeSort but without ORDER BY, so rows arrive in
	''' whatever order the server returns them.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle
		Try
			Dim strSQL As String
			Dim pr As SqlParameter
			'
			' Add where conditions from aspParams
			'
			Dim alstWhere As New List(Of String)
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle]"

			For Each pr In aspParams
				If Not pr.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				' The test looks at the runtime type of Value, not at SqlDbType, so a parameter
				' declared as VarChar whose Value is Nothing still compares with =.
				If TypeOf pr.Value Is String Then
					alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pr.ParameterName)
				Else
					alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
				End If
			Next
			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
			End If
			'
			' Fill data set
			'
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetRecordLike = New clsDsMSAMuscle
					daAdapter.Fill(GetRecordLike, "MSAMuscle")
				End Using
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.GetRecord: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Function


	''' <summary>
	''' Loads every row of the table into the caller's DataSet through a connection it opens and
	''' disposes itself, outside any transaction the caller holds. Fill adds to an existing
	''' MSAMuscle table: if that table has a primary key, rows with a matching key are refreshed in
	''' place; otherwise repeated calls append duplicates.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			Dim strSQL As String
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle]"

			'
			' Fill data set
			'
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' SqlClient pools connections that share a connection string by default, so
				' opening a fresh connection on each call reuses pooled physical connections.
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						daAdapter.Fill(dsDataSet, "MSAMuscle")
					End Using
				End Using
				' If Fill throws, this Close is skipped, but End Using still disposes the
				' connection, which closes it.
				cnConnection.Close()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Sub

	''' <summary>
	''' Loads the whole table, sorted by strOrderBy, through its own connection. strOrderBy goes
	''' into the SQL as given; an empty one leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			' There is no WHERE clause here, so ORDER BY follows FROM [MSAMuscle] directly.
			Dim strSQL As String
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle] " & _
				"ORDER BY " & OrderByTerm(strOrderBy)
			'
			' Fill data set
			'
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						' Newly added rows follow any rows already in the table, so the sort holds
						' across the whole table only when it started empty.
						daAdapter.Fill(dsDataSet, "MSAMuscle")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Sub

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim pr As SqlParameter
			'
			' Add where conditions from aspParams
			'
			Dim alstWhere As New List(Of String)
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle]"

			For Each pr In aspParams
				If Not pr.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
			Next
			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
			End If
			'
			' Fill data set
			'
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' Parameters are bound only after the loop above has accepted every name.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						daAdapter.Fill(dsDataSet, "MSAMuscle")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Sub

	''' <summary>
	''' Combines the equality filter of Fill with ordering; WHERE is appended before ORDER BY
	''' because SQL requires that clause order.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim pr As SqlParameter
			'
			' Add where conditions from aspParams
			'
			Dim alstWhere As New List(Of String)
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle]"

			For Each pr In aspParams
				If Not pr.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
			Next
			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
			End If
			' strOrderBy passes through OrderByTerm, and the result is placed after any WHERE
			' clause.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			'
			' Fill data set
			'
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						daAdapter.Fill(dsDataSet, "MSAMuscle")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Sub

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim pr As SqlParameter
			'
			' Add where conditions from aspParams
			'
			Dim alstWhere As New List(Of String)
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle]"

			For Each pr In aspParams
				If Not pr.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				If TypeOf pr.Value Is String Then
					alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pr.ParameterName)
				Else
					alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
				End If
			Next
			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
			End If
			'
			' Fill data set
			'
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						daAdapter.Fill(dsDataSet, "MSAMuscle")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Sub

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim pr As SqlParameter
			'
			' Add where conditions from aspParams
			'
			Dim alstWhere As New List(Of String)
			'
			' Build select statement
			'
			strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], " & _
					"[fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], " & _
					"[fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
				"FROM [MSAMuscle]"

			For Each pr In aspParams
				If Not pr.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				If TypeOf pr.Value Is String Then
					alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pr.ParameterName)
				Else
					alstWhere.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
				End If
			Next
			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			'
			' Fill data set
			'
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						daAdapter.Fill(dsDataSet, "MSAMuscle")
					End Using
				End Using
				' A DataSet holds no reference to the connection, so the loaded rows stay usable
				' after the connection is closed and disposed here.
				cnConnection.Close()
			End Using
		Catch exc As System.Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New System.ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & exc.Message, exc)
		End Try

	End Sub

End Class
