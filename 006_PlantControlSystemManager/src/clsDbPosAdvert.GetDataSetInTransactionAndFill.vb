' Reads rows of the PosAdvert table, always selecting the same six columns, either into a new
' clsDsPosAdvert or into a DataSet the caller supplies. The GetDataSet and GetRecord functions run
' on the caller's connection and transaction, while the Fill subs open their own connection from
' modGlobals.Connection.PcsConnectionString and use no transaction. Filtered variants turn each
' SqlParameter's name into a column condition and join them with AND, the Like variants use LIKE
' for string values, and the Sort variants append ORDER BY with the text returned by OrderByTerm.
' Every method wraps failures in an ApplicationException except thread aborts, and no state is
' shared between calls.
Partial Friend NotInheritable Class clsDbPosAdvert

#Region "Public Functions"
#Region "GetDataSet"

#Region "No parameters"

	''' <summary>
	''' Returns every PosAdvert row in the order given by strOrderBy. strOrderBy goes into the SQL
	''' text exactly as passed, so it must be a valid ORDER BY list over the selected columns, for
	''' example "[AdvertFileName] DESC". An empty value leaves the rows unsorted.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsPosAdvert
		Try
			' The same six-column SELECT list is repeated in every method here, so a column added
			' to or renamed in PosAdvert must be changed in each copy. The text after ORDER BY is
			' whatever OrderByTerm returns for strOrderBy.
			Dim strSql As String = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert] ORDER BY " & OrderByTerm(strOrderBy)

			' The command runs inside stTransaction, which may be Nothing. When it is set, it must
			' belong to scConnection, and SqlCommand throws InvalidOperationException at execution
			' if it does not, or if the connection has an open transaction that is not passed.
			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' The timeout is 30 seconds. A slower query raises a SqlException, which the Catch
				' below wraps.
				cmCommand.CommandTimeout = 30
				' SqlDataAdapter.Fill opens scConnection itself if it is closed and closes it
				' again afterwards. An already open connection is left open for the caller's
				' transaction.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsPosAdvert
					' When no row qualifies, the PosAdvert table is left empty and the dataset is
					' still returned, so callers test the row count rather than Nothing.
					daAdapter.Fill(dsDataSet, "PosAdvert")
					' Both Using blocks dispose the adapter and command as the Return leaves them.
					' The returned dataset is disconnected and stays usable.
					Return dsDataSet
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so that it is not wrapped into an
			' ApplicationException with the other errors.
			Throw
		Catch exc As Exception
			' The original exception is kept as InnerException. Only its message is copied into
			' the text.
			Throw New ApplicationException( _
				"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Function

#End Region 'No parameters

#Region "Array of parameters"

	''' <summary>
	''' Returns the rows whose columns equal every given parameter. With no parameters, it returns
	''' the whole table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosAdvert
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				' This exception is thrown inside the Try, so the Catch below wraps it again.
				' Callers see an ApplicationException whose message carries the method label in
				' front of this text.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each parameter name minus its '@' must be an exact PosAdvert column name. For
				' example, @AdvertEnabled and @AdvertFileName produce "[AdvertEnabled] =
				' @AdvertEnabled" and "[AdvertFileName] = @AdvertFileName". Trim strips '@' from
				' both ends of the name.
				alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' With the two conditions above, the text becomes " WHERE [AdvertEnabled] =
			' @AdvertEnabled AND [AdvertFileName] = @AdvertFileName". An empty ParamArray adds
			' nothing.
			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' A SqlParameter can belong to only one SqlParameterCollection, and disposing the
				' command does not remove it. Callers therefore build new parameter objects for
				' each call rather than passing the same instances again.
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsPosAdvert
					daAdapter.Fill(dsDataSet, "PosAdvert")
					Return dsDataSet
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Function

	''' <summary>
	''' Builds the same equality filter as GetDataSet with parameters, then orders the result.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosAdvert
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			' ORDER BY is appended only after the WHERE clause, because SQL requires that order.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsPosAdvert
					daAdapter.Fill(dsDataSet, "PosAdvert")
					Return dsDataSet
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Function

#End Region 'Array of parameters

#Region "Array of parameters - Using Like operator for strings"

	''' <summary>
	''' Works like GetDataSet with parameters, except that string values are matched as LIKE
	''' patterns.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosAdvert
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only values whose runtime type is String use LIKE, so the caller supplies the
				' wildcards. For example, @AdvertFileName set to "Promo%" matches every file name
				' starting with Promo, and without % the match is exact. Guid, Boolean and numeric
				' values fall to the equality branch.
				If TypeOf spParam.Value Is String Then
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' A DBNull value is not a String and lands here, giving "= @name", which under
					' the default ANSI_NULLS setting matches no row.
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Conditions are joined with AND, so a row must satisfy every LIKE and equality test
			' at once.
			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsPosAdvert
					daAdapter.Fill(dsDataSet, "PosAdvert")
					Return dsDataSet
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE filter of GetDataSetLike with the ordering of GetDataSetSort. The WHERE
	''' clause comes before ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosAdvert
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			' The ordering is added after the whole filter, whichever mix of LIKE and equality
			' conditions was built.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsPosAdvert
					daAdapter.Fill(dsDataSet, "PosAdvert")
					Return dsDataSet
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Function

#End Region 'Array of parameters - Using Like operator for strings

#Region "Primary Key"

	''' <summary>
	''' Looks up rows by AdvertGuid and returns an empty PosAdvert table when no row has that value.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal guidAdvertGuid As System.Guid) As clsDsPosAdvert
		Try
			Dim strSql As String

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]" & _
				" WHERE [AdvertGuid] = @AdvertGuid"

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Guid, which maps to uniqueidentifier.
				cmCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsPosAdvert
					daAdapter.Fill(dsDataSet, "PosAdvert")
					Return dsDataSet
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Function

#Region "Get one record"

	''' <summary>
	''' Runs the same query as GetDataSet by Guid. It differs only in the label used in its error
	''' message.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal guidAdvertGuid As System.Guid) As clsDsPosAdvert
		Try
			Dim strSql As String

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]" & _
				" WHERE [AdvertGuid] = @AdvertGuid"

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsPosAdvert
					daAdapter.Fill(dsDataSet, "PosAdvert")
					Return dsDataSet
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			' The label names GetRecord, so a failure here can be told apart from the GetDataSet
			' overloads.
			Throw New ApplicationException( _
				"clsDbPosAdvert.GetRecord: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Function

#End Region 'Get one record

#End Region 'Primary Key

#End Region 'GetDataSet

#Region "GetRecord"

	''' <summary>
	''' Despite the name, nothing limits the result to one row. Every row matching all the equality
	''' conditions is returned, and an empty ParamArray returns the whole table.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosAdvert
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsPosAdvert
					daAdapter.Fill(dsDataSet, "PosAdvert")
					Return dsDataSet
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.GetRecord: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Function

	''' <summary>
	''' Uses LIKE for string values and equality for all others, and can return any number of rows.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosAdvert
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' As in GetDataSetLike, a string value containing % or _ is treated as a pattern
				' rather than literal text.
				If TypeOf spParam.Value Is String Then
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsPosAdvert
					daAdapter.Fill(dsDataSet, "PosAdvert")
					Return dsDataSet
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.GetRecord: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Function

#End Region 'GetRecord

#Region "Fill"

	''' <summary>
	''' Loads every PosAdvert row into the caller's DataSet on a new connection outside any
	''' transaction. Such a read can wait on rows locked by a transaction elsewhere, within the
	''' 30-second timeout.
	''' </summary>
	Friend Shared Sub Fill( _
		ByVal dsDataSet As System.Data.DataSet)
		Try
			Dim strSql As String

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			' The connection string comes from modGlobals.Connection, and each call opens and
			' releases its own connection.
			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection is opened explicitly, so the adapter leaves it open and the Close
				' below ends it.
				cnConnection.Open()
				Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
						' If dsDataSet has no PosAdvert table, Fill creates one. If the table
						' exists with a primary key, rows with a matching key are refreshed.
						' Without a key, a second call appends a second copy of each row.
						daAdapter.Fill(dsDataSet, "PosAdvert")
					End Using
				End Using
				' If Fill throws, this Close is skipped, but ending the Using block still disposes
				' the connection.
				cnConnection.Close()
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			' The Fill methods report their errors under the Fill label, and the inner exception
			' holds the SqlException.
			Throw New ApplicationException( _
				"clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Same as Fill, with ORDER BY built from OrderByTerm. When rows are merged into an existing
	''' keyed table, the order of the merged rows follows that table rather than this query.
	''' </summary>
	Friend Shared Sub FillSort( _
		ByVal dsDataSet As System.Data.DataSet, _
		ByVal strOrderBy As String)
		Try
			Dim strSql As String

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert] ORDER BY " & OrderByTerm(strOrderBy)

			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
						daAdapter.Fill(dsDataSet, "PosAdvert")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Adds the same equality WHERE clause used by GetDataSet, then fills the caller's DataSet on a
	''' new connection.
	''' </summary>
	Friend Shared Sub Fill( _
		ByVal dsDataSet As System.Data.DataSet, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name is derived from the parameter name exactly as in the GetDataSet
				' overloads. A name that is not a column makes the query fail, and the error is
				' wrapped below.
				alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					' The parameters join this command's collection, so new instances are needed
					' for each call, as with the transaction-bound methods.
					cmCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
						daAdapter.Fill(dsDataSet, "PosAdvert")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Builds the equality filter, then appends ORDER BY.
	''' </summary>
	Friend Shared Sub FillSort( _
		ByVal dsDataSet As System.Data.DataSet, _
		ByVal strOrderBy As String, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			' ORDER BY follows the optional WHERE clause, so it is valid whether or not any
			' parameters were passed.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
						daAdapter.Fill(dsDataSet, "PosAdvert")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Fills the caller's DataSet using LIKE for string values and equality for all other values,
	''' on its own connection.
	''' </summary>
	Friend Shared Sub FillLike( _
		ByVal dsDataSet As System.Data.DataSet, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' For example, @AdvertFileName set to "%.jpg" with @AdvertEnabled set to True
				' gives "[AdvertFileName] LIKE @AdvertFileName AND [AdvertEnabled] =
				' @AdvertEnabled".
				If TypeOf spParam.Value Is String Then
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
						daAdapter.Fill(dsDataSet, "PosAdvert")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			Throw New ApplicationException( _
				"clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' The Fill counterpart of GetDataSetLikeSort. It runs on a new connection, with a LIKE filter
	''' for strings and sorted output.
	''' </summary>
	Friend Shared Sub FillLikeSort( _
		ByVal dsDataSet As System.Data.DataSet, _
		ByVal strOrderBy As String, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim alstWhere As New List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter

			strSql = "SELECT " & _
				"[AdvertGuid], " & _
				"[AdvertLength], " & _
				"[AdvertFrequency], " & _
				"[AdvertDisplayCount], " & _
				"[AdvertFileName], " & _
				"[AdvertEnabled]" & _
				" FROM [PosAdvert]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If alstWhere.Count > 0 Then strSql &= " WHERE " & Join(alstWhere.ToArray, " AND ")

			' The ordering comes after the mixed LIKE and equality conditions.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
						daAdapter.Fill(dsDataSet, "PosAdvert")
					End Using
				End Using
				' Closing here is repeated by the Using disposal and makes no difference when the
				' adapter has already succeeded.
				cnConnection.Close()
			End Using
		Catch exc As Threading.ThreadAbortException
			Throw
		Catch exc As Exception
			' As in the other Fill subs, a thread abort bypasses this wrapper, and every other
			' failure arrives as an ApplicationException carrying the original exception.
			Throw New ApplicationException( _
				"clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & exc.Message, exc)
		End Try
	End Sub

#End Region 'Fill

#End Region 'Public Functions

End Class
