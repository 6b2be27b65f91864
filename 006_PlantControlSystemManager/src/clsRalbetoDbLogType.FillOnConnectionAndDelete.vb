' Reads rows of the LogType table into a caller's DataSet and deletes rows from that table, using
' ADO.NET SqlClient commands against SQL Server. Every Fill variant selects the same three columns
' and loads them into the DataSet table named "LogType". A variant may narrow the rows with a
' single ID or with a WHERE clause built from SqlParameter names, may sort them through
' SafeOrderBy, and may run inside a transaction the caller supplies. The Delete overloads remove
' rows either on a connection they open from modGlobals.Connection.RalbetoConnectionString or on a
' connection the caller supplies. Every method wraps its failures, except thread aborts, in an
' ApplicationException. The class keeps no state of its own, so the caller owns the connection,
' the transaction and the DataSet.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbLogType

#Region " Public Methods - Get "

	''' <summary>
	''' Loads every row of LogType without filtering. SqlDataAdapter.Fill opens scConnection if it
	''' is closed and closes it again afterwards, but leaves an already open connection open. Rows
	''' go into dsDataSet.Tables("LogType"), which is created on the first call. A later call on the
	''' same DataSet appends the rows again unless that table has a primary key, in which case
	''' matching rows are merged.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			Using sqlCommand As New SqlCommand(strSQL, scConnection)
				' Gives the query 15 seconds; if it runs longer, a SqlException is raised and then
				' wrapped by the catch below.
				sqlCommand.CommandTimeout = 15

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			' The caller always receives an ApplicationException whose message starts with the
			' method prefix, and the original error is kept as InnerException. The same wrapping
			' appears in every method below.
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Same as Fill, but sorted by the caller's clause once it passes SafeOrderBy. A rejected
	''' clause throws before any query runs; Nothing leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		Try
			' SafeOrderBy is evaluated while strSQL is being built, which is inside the Try block.
			' A clause it rejects therefore also reaches the caller as an ApplicationException
			' carrying the Fill prefix.
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]" & _
			" ORDER BY " & SafeOrderBy(strOrderBy)

			Using sqlCommand As New SqlCommand(strSQL, scConnection)
				sqlCommand.CommandTimeout = 15

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				' The exception thrown here is caught by the generic catch at the end of the
				' method, so the caller sees it wrapped behind the Fill prefix. A Nothing entry in
				' aspParams fails on ParameterName and is wrapped in the same way.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)
				End If

				' Trim removes '@' from both ends of the name, so "@fldLogTypeDescription" becomes
				' the column "[fldLogTypeDescription]". The rest of the name must match a real
				' LogType column exactly, otherwise the server rejects the query when Fill runs.
				strWhere.Add( _
					"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
					" = " & _
					spParam.ParameterName)
			Next

			' Without this guard, an empty parameter list would leave a bare " WHERE " and SQL
			' Server would report a syntax error. With it, zero parameters simply mean no filter.
			If strWhere.Count > 0 Then
				strSQL &= _
				" WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqlCommand As New SqlCommand(strSQL, scConnection)
				sqlCommand.CommandTimeout = 15
				' The placeholders in the SQL text were built from these same parameter names, so
				' every placeholder has a matching value. A SqlParameter can belong to only one
				' command's collection at a time, so callers need fresh parameter objects for each
				' call.
				sqlCommand.Parameters.AddRange(aspParams)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Works like the parameter Fill overload, with the WHERE clause built the same way, and then
	''' sorts the result through SafeOrderBy.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)
				End If

				strWhere.Add( _
					"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
					" = " & _
					spParam.ParameterName)
			Next

			If strWhere.Count > 0 Then
				strSQL &= _
				" WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			' ORDER BY has to follow the optional WHERE clause. Appending it before the WHERE
			' clause is built would produce invalid SQL whenever parameters are passed.
			strSQL &= _
			" ORDER BY " & SafeOrderBy(strOrderBy)

			Using sqlCommand As New SqlCommand(strSQL, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Works like the parameter Fill overload, except that string values are matched with LIKE
	''' instead of =. This allows partial matches in which the caller supplies the wildcards.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)
				End If

				' Chooses the operator from the runtime type of Value, not from the column. For
				' example, "@fldLogTypeDescription" with the value "Err%" matches descriptions
				' that begin with "Err". An Int32 or Boolean value, or a value of Nothing, falls
				' to the = branch. No wildcards are added here, so a string without % or _ has to
				' match the whole value.
				If TypeOf spParam.Value Is String Then
					strWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
						" LIKE " & _
						spParam.ParameterName)
				Else
					strWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
						" = " & _
						spParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then
				strSQL &= _
				" WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqlCommand As New SqlCommand(strSQL, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Combines FillLike's LIKE-or-equality filter with sorting through SafeOrderBy. The ORDER BY
	''' clause is appended only after the WHERE clause is finished.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					strWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
						" LIKE " & _
						spParam.ParameterName)
				Else
					strWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
						" = " & _
						spParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then
				strSQL &= _
				" WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			strSQL &= _
			" ORDER BY " & SafeOrderBy(strOrderBy)

			Using sqlCommand As New SqlCommand(strSQL, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Loads the rows whose fldLogTypeID equals the given ID. If no row has that ID, Fill adds
	''' nothing and raises no error.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
	ByVal intfldLogTypeID As Int32)
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]" & _
			" WHERE [fldLogTypeID] = @fldLogTypeID"

			Using sqlCommand As New SqlCommand(strSQL, scConnection)
				sqlCommand.CommandTimeout = 15
				' AddWithValue infers the SQL int type from the Int32 argument, so no explicit
				' SqlDbType is needed to match fldLogTypeID.
				sqlCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Filters by ID like the overload above, and also applies the caller's sort clause through
	''' SafeOrderBy.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	ByVal intfldLogTypeID As Int32)
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]" & _
			" WHERE [fldLogTypeID] = @fldLogTypeID" & _
			" ORDER BY " & SafeOrderBy(strOrderBy)

			Using sqlCommand As New SqlCommand(strSQL, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' The transaction overloads attach stTransaction to the command. If a transaction is open on
	''' scConnection, SqlClient refuses to run any command on that connection that lacks the
	''' transaction. stTransaction must belong to scConnection, and because the read runs inside it,
	''' it sees that transaction's uncommitted changes.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction)
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			' Passing the transaction to the constructor is what enlists this SELECT in the
			' caller's unit of work.
			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Reads the whole table inside the caller's transaction, sorted through SafeOrderBy.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction)
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]" & _
			" ORDER BY " & SafeOrderBy(strOrderBy)

			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Applies the same parameter-to-column equality filter as the non-transaction overload, but
	''' runs it inside stTransaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)
				End If

				strWhere.Add( _
					"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
					" = " & _
					spParam.ParameterName)
			Next

			If strWhere.Count > 0 Then
				strSQL &= _
				" WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Builds the transactional equality filter first and appends the sort clause last, so ORDER BY
	''' follows WHERE.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)
				End If

				strWhere.Add( _
					"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
					" = " & _
					spParam.ParameterName)
			Next

			If strWhere.Count > 0 Then
				strSQL &= _
				" WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			strSQL &= _
			" ORDER BY " & SafeOrderBy(strOrderBy)

			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Transactional version of FillLike: string values use LIKE with caller-supplied wildcards,
	''' and all other values use =.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					strWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
						" LIKE " & _
						spParam.ParameterName)
				Else
					strWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
						" = " & _
						spParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then
				strSQL &= _
				" WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Transactional version of FillLikeSort, with the same operator choice per value type and the
	''' sort clause appended after the WHERE clause.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]"

			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					strWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
						" LIKE " & _
						spParam.ParameterName)
				Else
					strWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
						" = " & _
						spParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then
				strSQL &= _
				" WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			strSQL &= _
			" ORDER BY " & SafeOrderBy(strOrderBy)

			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Reads the rows for a single ID inside the caller's transaction. A missing ID leaves the
	''' DataSet unchanged and raises no error.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal intfldLogTypeID As Int32)
		Try
			Dim strSQL As String = "SELECT" & _
			" [fldLogTypeID]," & _
			" [fldLogTypeDescription]," & _
			" [fldLogTypeActive]" & _
			" FROM [LogType]" & _
			" WHERE [fldLogTypeID] = @fldLogTypeID"

			Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)

				Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "LogType")
				End Using
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Fill: Error retrieving data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

#End Region

#Region " Public Methods - Delete "

	''' <summary>
	''' Opens its own connection from modGlobals.Connection.RalbetoConnectionString, so it never joins a
	''' caller's transaction and takes effect on its own. Deleting an ID that does not exist raises
	''' no error.
	''' </summary>
	Friend Shared Sub Delete(ByVal intfldLogTypeID As Int32)
		Try
			Dim strSQL As String = "DELETE FROM [LogType]" & _
			" WHERE [fldLogTypeID] = @fldLogTypeID"

			' The connection string is read on every call, and the connection is disposed at End
			' Using even when the delete throws. A failure to open the connection is wrapped
			' behind the Delete prefix.
			Using sqlConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
					sqlCommand.CommandTimeout = 15
					sqlCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)
					sqlCommand.ExecuteNonQuery()
				End Using

				sqlConnection.Close()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Delete: Error deleting data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Removes the rows that match every name-equals-value test built from the parameters, on a
	''' connection opened just for this call. Passing no parameters produces a DELETE with no WHERE
	''' clause, which removes every row in LogType.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSQL As String = "DELETE FROM [LogType]"

			Dim strWhere As New List(Of String)
			Dim spParam As SqlParameter

			Using sqlConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' The connection is opened before the parameter names are checked, so a missing
				' '@' throws after Open. The Using block still closes the connection.
				sqlConnection.Open()

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
							"Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
					End If

					' Builds the condition with the same rule as the Fill overloads:
					' "@fldLogTypeActive" becomes "[fldLogTypeActive] = @fldLogTypeActive".
					strWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
						" = " & _
						spParam.ParameterName)
				Next

				If strWhere.Count > 0 Then
					strSQL &= _
					" WHERE " & Join(strWhere.ToArray, " AND ")
				End If

				Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
					sqlCommand.CommandTimeout = 15
					sqlCommand.Parameters.AddRange(aspParams)
					' The count of affected rows is discarded, so a filter that matches nothing
					' completes without an error.
					sqlCommand.ExecuteNonQuery()
				End Using

				sqlConnection.Close()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Delete: Error deleting data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

	''' <summary>
	''' Unlike the Fill overloads, where the adapter opens the connection itself, ExecuteNonQuery
	''' requires scConnection to be open already. This overload takes no transaction, so the delete
	''' is refused if the connection has a pending transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
	ByVal intfldLogTypeID As Int32)
		Try
			Dim strSQL As String = "DELETE FROM [LogType]" & _
			" WHERE [fldLogTypeID] = @fldLogTypeID"

			Using sqlCommand As New SqlCommand(strSQL, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)
				sqlCommand.ExecuteNonQuery()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			'Do not catch Thread.Abort
			Throw
		Catch exError As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbLogType.Delete: Error deleting data from table ""LogType"": " & exError.Message, _
				exError)
		End Try
	End Sub

#End Region

#Region " Private Methods "

#End Region

End Class
