' Reads the two-column Config table (fldConfigKey, fldConfigValue) into a typed DataSet, a typed
' DataTable or a single typed row. GetRecord and GetRecordLike open and dispose their own
' connection from Connection.RalbetoConnectionString, while every other method runs its command on
' a connection the caller passes in and never closes it. The ParamArray overloads build the WHERE
' clause from the SqlParameter names, joining the conditions with AND. The Like variants compare
' string values with LIKE, and the Sort variants pass the ORDER BY text through CheckOrderBy
' before it is put into the SQL. Failures reach the caller as an ApplicationException that wraps
' the original exception, except for ThreadAbortException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbConfig

#Region " Table Select Methods "

	''' <summary>
	''' Selects a single record from the Config table.
	''' </summary>
	Friend Shared Function GetRecord(ByVal strfldConfigKey As String) As clsRalbetoDsConfig
		' Assigned only inside the Using block; any failure before that leaves the method through
		' the Catch, so the Return is never reached with an unassigned value.
		Dim dsReturn As clsRalbetoDsConfig

		Try
			Const strSQL As String = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config] " & _
				"WHERE " & _
				"[fldConfigKey] = @fldConfigKey"

			' A fresh connection per call, opened here and disposed by the Using, so this overload
			' needs nothing from the caller but the key.
			Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
				cnDatabase.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnDatabase)
					' Limits how long the query may run, in seconds, and is repeated on every
					' command in this class; the time to open a connection is governed by the
					' connection string instead.
					cmdSelect.CommandTimeout = 15
					' The key is sent as a parameter rather than concatenated, so quotes or
					' brackets in the key cannot change the SQL text.
					cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

					Using apdSelect As New SqlDataAdapter(cmdSelect)
						dsReturn = New clsRalbetoDsConfig()
						' Rows land in the DataSet's table named "Config"; a key with no match
						' leaves that table empty rather than returning Nothing.
						apdSelect.Fill(dsReturn, "Config")
					End Using
				End Using

				cnDatabase.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort keeps its own type instead of being wrapped by
			' the general handler below.
			Throw
		Catch ex As Exception
			' The wrapper keeps the original exception as InnerException, so the SQL error number
			' and stack stay reachable by callers.
			Throw New ApplicationException("clsRalbetoDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dsReturn
	End Function

	''' <summary>
	''' Selects records from the Config table.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsConfig
		Dim dsReturn As clsRalbetoDsConfig

		Try
			Dim strSQL As String
			' Collects one condition per parameter; the conditions are combined with AND below.
			Dim aspWhere As New List(Of String)

			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			' Each parameter name doubles as a column name, so "@fldConfigValue" yields
			' "[fldConfigValue] = @fldConfigValue"; a name that is not a Config column fails at
			' the server, not here.
			For Each spCurrent As SqlParameter In aspParams
				' This exception is raised inside the Try, so the Catch below wraps it again and
				' the caller sees it as the InnerException of a second ApplicationException.
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
			Next

			' With no parameters the query has no WHERE and returns every row of the table.
			If (aspWhere.Count > 0) Then
				' Two parameters, for example @fldConfigKey and @fldConfigValue, give " WHERE
				' [fldConfigKey] = @fldConfigKey AND [fldConfigValue] = @fldConfigValue".
				strSQL &= " WHERE " & Join(aspWhere.ToArray, " AND ")
			End If

			Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
				cnDatabase.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnDatabase)
					cmdSelect.CommandTimeout = 15
					' The caller's SqlParameter objects are attached to this command, and ADO.NET
					' allows a parameter in only one command's collection, so each call needs
					' parameter objects not already attached elsewhere.
					cmdSelect.Parameters.AddRange(aspParams)

					Using apdSelect As New SqlDataAdapter(cmdSelect)
						dsReturn = New clsRalbetoDsConfig()
						apdSelect.Fill(dsReturn, "Config")
					End Using
				End Using

				cnDatabase.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dsReturn
	End Function

	''' <summary>
	''' Selects records from the Config table, matching string values with LIKE.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsConfig
		Dim dsReturn As clsRalbetoDsConfig

		Try
			Dim strSQL As String
			' Conditions are built as in GetRecord, except that string values are compared with
			' LIKE.
			Dim aspWhere As New List(Of String)

			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				' Only values whose runtime type is String get LIKE, so wildcards are the caller's
				' to supply: "Plant%" for @fldConfigKey matches every key starting with Plant.
				' Numbers, DBNull or Nothing fall to the equality branch.
				If (TypeOf spCurrent.Value Is String) Then
					aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
				Else
					aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If (aspWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(aspWhere.ToArray, " AND ")
			End If

			' Opens and disposes its own connection, like the single-key GetRecord.
			Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
				cnDatabase.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnDatabase)
					cmdSelect.CommandTimeout = 15
					cmdSelect.Parameters.AddRange(aspParams)

					Using apdSelect As New SqlDataAdapter(cmdSelect)
						dsReturn = New clsRalbetoDsConfig()
						apdSelect.Fill(dsReturn, "Config")
					End Using
				End Using

				cnDatabase.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dsReturn
	End Function

	''' <summary>
	''' Returns a single row from the Config table.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbConfig.clsRalbetoDrConfig
		' Stays Nothing when the query returns no rows, so callers must test for Nothing before
		' using the row.
		Dim drReturn As clsRalbetoDbConfig.clsRalbetoDrConfig = Nothing
		Dim strSQL As String

		Try
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			' Runs on the caller's connection; SqlDataAdapter.Fill opens a closed connection for
			' the duration of the fill and closes it again, while an already open one is left
			' open.
			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				Using apdSelect As New SqlDataAdapter(cmdSelect)
					Using dtReturn As New clsRalbetoDbConfig.clsRalbetoDtConfig()
						apdSelect.Fill(dtReturn)

						' The query has no WHERE and no ORDER BY, so which row comes first is
						' whatever order the server returns the table in.
						If (dtReturn.Rows.Count > 0) Then
							' Only the first row is kept; any further matches are dropped.
							drReturn = CType(dtReturn.Rows(0), clsRalbetoDbConfig.clsRalbetoDrConfig)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Returns a single row from the Config table.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbConfig.clsRalbetoDrConfig
		Dim drReturn As clsRalbetoDbConfig.clsRalbetoDrConfig = Nothing
		Dim strSQL As String
		' The WHERE clause is built exactly as in the ParamArray GetRecord, then only the first
		' matching row is returned.
		Dim aspWhere As New List(Of String)

		Try
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
			Next

			If (aspWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(aspWhere.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				' The same rule applies as in GetRecord: these parameter objects become part of
				' this command's collection.
				cmdSelect.Parameters.AddRange(aspParams)

				Using apdSelect As New SqlDataAdapter(cmdSelect)
					Using dtReturn As New clsRalbetoDbConfig.clsRalbetoDtConfig()
						apdSelect.Fill(dtReturn)

						' Zero matches leave drReturn as Nothing; several matches return only the
						' first one read.
						If (dtReturn.Rows.Count > 0) Then
							drReturn = CType(dtReturn.Rows(0), clsRalbetoDbConfig.clsRalbetoDrConfig)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Returns a single row from the Config table, matching string values with LIKE.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbConfig.clsRalbetoDrConfig
		Dim drReturn As clsRalbetoDbConfig.clsRalbetoDrConfig = Nothing
		Dim strSQL As String
		' Combines the LIKE rule of GetRecordLike with the first-row-only result of GetDataRow.
		Dim aspWhere As New List(Of String)

		Try
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				' String values use LIKE, so "%" or "_" in the value act as wildcards and can
				' match several keys, of which only the first row is returned.
				If (TypeOf spCurrent.Value Is String) Then
					aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
				Else
					aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If (aspWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(aspWhere.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using apdSelect As New SqlDataAdapter(cmdSelect)
					Using dtReturn As New clsRalbetoDbConfig.clsRalbetoDtConfig()
						apdSelect.Fill(dtReturn)

						If (dtReturn.Rows.Count > 0) Then
							drReturn = CType(dtReturn.Rows(0), clsRalbetoDbConfig.clsRalbetoDrConfig)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Returns a single row from the Config table.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strfldConfigKey As String) As clsRalbetoDbConfig.clsRalbetoDrConfig
		Dim drReturn As clsRalbetoDbConfig.clsRalbetoDrConfig = Nothing
		Dim strSQL As String

		Try
			' A filter on the key alone; with no match the result is Nothing rather than an empty
			' row.
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config] " & _
				"WHERE " & _
				"[fldConfigKey] = @fldConfigKey"

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				' The key is bound as a parameter, so its text never becomes part of the SQL.
				cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

				Using apdSelect As New SqlDataAdapter(cmdSelect)
					Using dtReturn As New clsRalbetoDbConfig.clsRalbetoDtConfig()
						apdSelect.Fill(dtReturn)

						' Any extra rows with the same key are ignored and only the first is
						' returned.
						If (dtReturn.Rows.Count > 0) Then
							drReturn = CType(dtReturn.Rows(0), clsRalbetoDbConfig.clsRalbetoDrConfig)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataRow: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Returns a typed DataTable filled via a query based on a single table
	''' in the database, with no WHERE clause.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim dtReturn As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim strSQL As String

		Try
			' Reads the whole table on the caller's connection.
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dtReturn = New clsRalbetoDbConfig.clsRalbetoDtConfig()
					' On success the table is always a new instance, empty when Config has no
					' rows, never Nothing.
					apdSelect.Fill(dtReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns a typed DataTable filled via a query based on a single table
	''' in the database, with no WHERE clause.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim dtReturn As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim strSQL As String

		Try
			' The sort text is concatenated into the SQL because ORDER BY columns cannot be passed
			' as parameters, so CheckOrderBy must accept it first; its rejection is thrown inside
			' the Try and arrives wrapped.
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config] " & _
				"ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dtReturn = New clsRalbetoDbConfig.clsRalbetoDtConfig()
					apdSelect.Fill(dtReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns a typed DataTable filled via a query based on a single table
	''' in the database.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim dtReturn As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim strSQL As String
		' Builds the same AND-joined equality conditions as the other ParamArray overloads and
		' returns every matching row.
		Dim aspWhere As New List(Of String)

		Try
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
			Next

			' No parameters means no WHERE, which gives the same result as the connection-only
			' overload.
			If (aspWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(aspWhere.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dtReturn = New clsRalbetoDbConfig.clsRalbetoDtConfig()
					apdSelect.Fill(dtReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns a typed DataTable filled via a query based on a single table
	''' in the database.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim dtReturn As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim strSQL As String
		' Builds the WHERE clause as in GetDataTable, then appends a checked ORDER BY.
		Dim aspWhere As New List(Of String)

		Try
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
			Next

			If (aspWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(aspWhere.ToArray, " AND ")
			End If

			' Appended after the WHERE text because SQL requires ORDER BY to follow WHERE; with no
			' parameters it follows FROM [Config] directly.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dtReturn = New clsRalbetoDbConfig.clsRalbetoDtConfig()
					apdSelect.Fill(dtReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns a typed DataTable filled via a query based on a single table
	''' in the database, matching string values with LIKE.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim dtReturn As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim strSQL As String
		' String values use LIKE and other values use equality, as in GetRecordLike, and every
		' matching row is kept.
		Dim aspWhere As New List(Of String)

		Try
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				' The branch is chosen per parameter, so one call can mix LIKE on the key with
				' equality on another value.
				If (TypeOf spCurrent.Value Is String) Then
					aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
				Else
					aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If (aspWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(aspWhere.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dtReturn = New clsRalbetoDbConfig.clsRalbetoDtConfig()
					apdSelect.Fill(dtReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns a typed DataTable filled via a query based on a single table
	''' in the database, matching string values with LIKE.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim dtReturn As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim strSQL As String
		' Combines the LIKE conditions of GetDataTableLike with the checked sort of
		' GetDataTableSort.
		Dim aspWhere As New List(Of String)

		Try
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			For Each spCurrent As SqlParameter In aspParams
				If (Not spCurrent.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If

				If (TypeOf spCurrent.Value Is String) Then
					aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
				Else
					aspWhere.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If (aspWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(aspWhere.ToArray, " AND ")
			End If

			' Validated only after the WHERE clause is built, so a missing '@' on a parameter is
			' reported before a bad sort order.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dtReturn = New clsRalbetoDbConfig.clsRalbetoDtConfig()
					apdSelect.Fill(dtReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns a typed DataTable filled via a query filtered by config key.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal strfldConfigKey As String) As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim dtReturn As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim strSQL As String

		Try
			' Equality on the key alone; an unmatched key returns an empty table, not Nothing.
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config] " & _
				"WHERE " & _
				"[fldConfigKey] = @fldConfigKey"

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dtReturn = New clsRalbetoDbConfig.clsRalbetoDtConfig()
					apdSelect.Fill(dtReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns a typed DataTable filled via a query filtered by config key.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldConfigKey As String) As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim dtReturn As clsRalbetoDbConfig.clsRalbetoDtConfig
		Dim strSQL As String

		Try
			' The ORDER BY follows the key filter and is validated before the command is created.
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config] " & _
				"WHERE " & _
				"[fldConfigKey] = @fldConfigKey " & _
				"ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dtReturn = New clsRalbetoDbConfig.clsRalbetoDtConfig()
					apdSelect.Fill(dtReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns a Config DataSet filled via a query based on a single table
	''' in the database, with no WHERE clause.
	''' </summary>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsConfig
		Dim dsReturn As clsRalbetoDsConfig
		Dim strSQL As String

		Try
			' Fills the whole table into a new typed DataSet on the caller's connection.
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config]"

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dsReturn = New clsRalbetoDsConfig()
					' The name "Config" directs the rows into the DataSet's Config table, the same
					' table the GetRecord overloads fill.
					apdSelect.Fill(dsReturn, "Config")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dsReturn
	End Function

	''' <summary>
	''' Returns a Config DataSet filled via a query based on a single table
	''' in the database, with no WHERE clause.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsConfig
		Dim dsReturn As clsRalbetoDsConfig
		Dim strSQL As String

		Try
			' Like GetDataSet, but the sort text is validated by CheckOrderBy before it is
			' concatenated into the SQL.
			strSQL = _
				"SELECT [fldConfigKey], [fldConfigValue] " & _
				"FROM [Config] " & _
				"ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 15
				Using apdSelect As New SqlDataAdapter(cmdSelect)
					dsReturn = New clsRalbetoDsConfig()
					apdSelect.Fill(dsReturn, "Config")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
		End Try

		Return dsReturn
	End Function

	''' <summary>
	''' Accepts only a sort list of the table's own columns, each optionally ASC or DESC.
	''' </summary>
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' One sort item: either column name, optionally in square brackets, optionally followed by
		' ASC or DESC, with spaces allowed around it.
		Const strColumn As String = "\s*\[?(fldConfigKey|fldConfigValue)\]?(\s+(ASC|DESC))?\s*"

		' The pattern demands one or more items separated by commas and nothing else, ignoring
		' case: "fldConfigKey DESC, [fldConfigValue]" passes, while an empty or Nothing value, an
		' unknown column or a trailing semicolon fails.
		If (Not Regex.IsMatch(If(strOrderBy, ""), "^" & strColumn & "(," & strColumn & ")*$", RegexOptions.IgnoreCase)) Then
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If

		' The accepted text is returned exactly as given, with no change to its case, spaces or
		' brackets.
		Return strOrderBy
	End Function

#End Region

End Class
