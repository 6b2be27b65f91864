Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbMSABoningData

#Region "   RECORD RETRIEVAL METHODS"

	''' <summary>
	''' Builds the WHERE clause from the parameter names, so each name must be "@" plus an exact
	''' column name. A String value is matched with LIKE and any other value with "=". No parameters
	''' returns every row. This overload takes no transaction, so it cannot run on a connection that
	''' has a pending local transaction.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
		Try
			' INITIALISE SQL
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' ARE PARAMETERS PRESENT?
			Dim aslWhere As New List(Of String)
			' The column comes from the parameter name with "@" trimmed from both ends. For
			' example "@fldMSAMuscleCode" with value "AB%" becomes "[fldMSAMuscleCode] LIKE
			' @fldMSAMuscleCode", and an Integer value for "@fldMSABoningGroupID" gives
			' "[fldMSABoningGroupID] = @fldMSABoningGroupID".
			For Each spThis As SqlParameter In aspParams
				' YES. CHECK FOR LEADING '@' ON PARAMETER
				If Not spThis.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spThis.ParameterName)
				' COMPILE WHERE CLAUSE
				' ARE WE USING LIKE OR EQUALS?
				If TypeOf spThis.Value Is String Then
					' LIKE
					aslWhere.Add( _
							"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
							"] LIKE " & spThis.ParameterName)
				Else
					' NOT STRING. ASSUME EQUALS
					aslWhere.Add( _
							"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
							"] = " & spThis.ParameterName)
				End If
			Next
			' ADD WHERE TO SQL IF THERE IS ANY
			If aslWhere.Count > 0 Then
				' Only added when at least one parameter was supplied, since an empty WHERE is not
				' valid SQL.
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If
			' CREATE COMMAND
			Using cmdTemp As New SqlCommand(strSQL, scConnection)
				' 30 seconds is the same as the SqlCommand default. A slower query raises a
				' timeout that is wrapped as an ApplicationException below.
				cmdTemp.CommandTimeout = 30
				' A SqlParameter can sit in only one command's collection at a time, so callers
				' must pass new parameter objects on each call rather than reuse ones already
				' added to another command.
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlDataAdapter(cmdTemp)
					' CREATE DATASET
					GetRecordLike = New clsDsMSABoningData
					' FILL DATASET
					daTemp.Fill(GetRecordLike, "MSABoningData")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort is not wrapped in an ApplicationException by
			' the general handler below.
			Throw
		Catch ex As Exception
			' Wraps any failure, including a bad column name from a parameter, a timeout or a
			' closed connection, and keeps the original exception as the inner exception.
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetRecord: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads the whole table and returns its first row, or Nothing when the table is empty. With no
	''' ORDER BY, which row comes first is up to the server.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction) As clsDrMSABoningData
		' Nothing is set first so an empty result returns Nothing instead of a row.
		GetDataRow = Nothing
		Try
			' INITIALISE
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' CREATE COMMAND
			Using cmdGetData As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdGetData.CommandTimeout = 30
				' CREATE DATA ADAPTER
				Using daGetData As New SqlDataAdapter(cmdGetData)
					' CREATE DATA TABLE
					Using dtData As New clsDtMSABoningData
						' FILL DATA TABLE
						daGetData.Fill(dtData)
						' ANY DATA
						If dtData.Rows.Count > 0 Then
							' YES. GET DATA ROW
							GetDataRow = CType(dtData.Rows(0), clsDrMSABoningData)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetDataRow: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Equality-only filter, so string values must match exactly and "%" is not treated as a
	''' wildcard. When more than one row matches, only the first is returned, and with no ORDER BY
	''' which one is not fixed. Returns Nothing when no row matches.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDrMSABoningData
		GetDataRow = Nothing
		Try
			' INITIALISE
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' ARE PARAMETERS PRESENT?
			Dim aslWhere As New List(Of String)
			' Every parameter becomes "[column] = @name" whatever its type. Conditions are joined
			' with AND, so all of them must hold.
			For Each spThis As SqlParameter In aspParams
				' YES. CHECK FOR LEADING '@' ON PARAMETER
				If Not spThis.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spThis.ParameterName)
				' COMPILE WHERE CLAUSE
				aslWhere.Add( _
						"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
						"] = " & spThis.ParameterName)
			Next
			' ADD WHERE TO SQL IF THERE IS ANY
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If
			' CREATE COMMAND
			Using cmdGetData As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdGetData.CommandTimeout = 30
				cmdGetData.Parameters.AddRange(aspParams)
				' CREATE DATA ADAPTER
				Using daGetData As New SqlDataAdapter(cmdGetData)
					' CREATE DATA TABLE
					Using dtData As New clsDtMSABoningData
						' FILL DATA TABLE
						daGetData.Fill(dtData)
						' ANY DATA
						If dtData.Rows.Count > 0 Then
							' YES. GET DATA ROW
							GetDataRow = CType(dtData.Rows(0), clsDrMSABoningData)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetDataRow: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same filter rules as GetRecordLike but returns one row. A pattern such as "AB%" can match
	''' several rows, and only the first is returned.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDrMSABoningData
		GetDataRowLike = Nothing
		Try
			' INITIALISE
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' ARE PARAMETERS PRESENT?
			Dim aslWhere As New List(Of String)
			' A DBNull or Nothing value is not a String, so it takes the "=" branch. In SQL "=
			' NULL" never matches, so a null filter returns no rows.
			For Each spThis As SqlParameter In aspParams
				' YES. CHECK FOR LEADING '@' ON PARAMETER
				If Not spThis.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spThis.ParameterName)
				' COMPILE WHERE CLAUSE
				' ARE WE USING LIKE OR EQUALS?
				If TypeOf spThis.Value Is String Then
					' LIKE
					aslWhere.Add( _
							"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
							"] LIKE " & spThis.ParameterName)
				Else
					' NOT STRING. ASSUME EQUALS
					aslWhere.Add( _
							"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
							"] = " & spThis.ParameterName)
				End If
			Next
			' ADD WHERE TO SQL IF THERE IS ANY
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If
			' CREATE COMMAND
			Using cmdGetData As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdGetData.CommandTimeout = 30
				cmdGetData.Parameters.AddRange(aspParams)
				' CREATE DATA ADAPTER
				Using daGetData As New SqlDataAdapter(cmdGetData)
					' CREATE DATA TABLE
					Using dtData As New clsDtMSABoningData
						' FILL DATA TABLE
						daGetData.Fill(dtData)
						' ANY DATA
						If dtData.Rows.Count > 0 Then
							' YES. GET DATA ROW
							GetDataRowLike = CType(dtData.Rows(0), clsDrMSABoningData)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetDataRow: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Looks up a single record by the three key columns: boning group, muscle code and hang type.
	''' Returns Nothing when no record has that combination.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	  ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDrMSABoningData
		GetDataRow = Nothing
		Try
			' INITIALISE
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] " & _
			  "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"
			' CREATE COMMAND
			Using cmdGetData As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdGetData.CommandTimeout = 30
				' ADD FILTER PARAMETERS
				cmdGetData.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
				' AddWithValue infers the SQL type from the value. Passing Nothing for a code
				' leaves the parameter without a value, so the server fails the query and the
				' error is wrapped below.
				cmdGetData.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
				cmdGetData.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
				' CREATE DATA ADAPTER
				Using daGetData As New SqlDataAdapter(cmdGetData)
					' CREATE DATA TABLE
					Using dtData As New clsDtMSABoningData
						' FILL DATA TABLE
						daGetData.Fill(dtData)
						' ANY MATCHING DATA
						If dtData.Rows.Count > 0 Then
							' YES. GET DATA ROW
							GetDataRow = CType(dtData.Rows(0), clsDrMSABoningData)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.GetDataRow: Error retrieving data from table " & """MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns every row in the table. On success the result is never Nothing, though it may be
	''' empty.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction) As clsDtMSABoningData
		Try
			' INITIALISE
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' CREATE COMMAND
			Using cmdGetData As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdGetData.CommandTimeout = 30
				' CREATE DATA ADAPTER
				Using daGetData As New SqlDataAdapter(cmdGetData)
					' CREATE DATA TABLE
					GetDataTable = New clsDtMSABoningData
					' FILL DATA TABLE
					daGetData.Fill(GetDataTable)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetDataTable: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns every row, sorted by a caller-supplied ORDER BY string. That string is joined into
	''' the SQL text, so it is checked before use.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction) As clsDtMSABoningData
		' The pattern allows only column names, each with an optional ASC or DESC.
		' "[fldMSAMuscleCode] DESC, fldMSABoningGroupID" passes, while anything with a
		' semicolon, quote or dash is refused.
		Try
			' CHECK ORDER BY HOLDS ONLY COLUMN NAMES
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
					Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			' INITIALISE
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] ORDER BY " & OrderByTerm(strOrderBy)
			' CREATE COMMAND
			Using cmdGetData As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdGetData.CommandTimeout = 30
				' CREATE DATA ADAPTER
				Using daGetData As New SqlDataAdapter(cmdGetData)
					' CREATE DATA TABLE
					GetDataTableSort = New clsDtMSABoningData
					' FILL DATA TABLE
					daGetData.Fill(GetDataTableSort)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetDataTable: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Equality-only filter over all parameters. Returns an empty table, not Nothing, when no row
	''' matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData
		Try
			' INITIALISE SQL
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' ARE PARAMETERS PRESENT?
			Dim aslWhere As New List(Of String)
			For Each spThis As SqlParameter In aspParams
				' YES. CHECK FOR LEADING '@' ON PARAMETER
				If Not spThis.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spThis.ParameterName)
				' COMPILE WHERE CLAUSE
				aslWhere.Add( _
						"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
						"] = " & spThis.ParameterName)
			Next
			' ADD WHERE TO SQL IF THERE IS ANY
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If
			' CREATE COMMAND
			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				' CREATE DATA ADAPTER
				Using daTemp As New SqlDataAdapter(cmdTemp)
					' CREATE DATA TABLE
					GetDataTable = New clsDtMSABoningData
					' FILL DATA TABLE
					daTemp.Fill(GetDataTable)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetDataTable: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Equality filter combined with a caller-supplied sort. The filter and the sort follow the
	''' same rules as GetDataTable and GetDataTableSort.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData
		Try
			' INITIALISE SQL
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' ARE PARAMETERS PRESENT?
			Dim aslWhere As New List(Of String)
			For Each spThis As SqlParameter In aspParams
				' YES. CHECK FOR LEADING '@' ON PARAMETER
				If Not spThis.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spThis.ParameterName)
				' COMPILE WHERE CLAUSE
				aslWhere.Add( _
						"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
						"] = " & spThis.ParameterName)
			Next
			' ADD WHERE TO SQL IF THERE IS ANY
			If aslWhere.Count > 0 Then
				' Filters are joined with AND, so a row must satisfy every parameter to be
				' returned.
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If
			' CHECK ORDER BY HOLDS ONLY COLUMN NAMES
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
					Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			' ADD ORDER BY TO SQL
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			' CREATE COMMAND
			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				' CREATE DATA ADAPTER
				Using daTemp As New SqlDataAdapter(cmdTemp)
					' CREATE DATA TABLE
					GetDataTableSort = New clsDtMSABoningData
					' FILL DATA TABLE
					daTemp.Fill(GetDataTableSort)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetDataTable: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same LIKE/equals rules as GetRecordLike, but runs inside the given transaction and returns a
	''' typed table instead of a dataset.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData
		Try
			' INITIALISE SQL
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' ARE PARAMETERS PRESENT?
			Dim aslWhere As New List(Of String)
			For Each spThis As SqlParameter In aspParams
				' YES. CHECK FOR LEADING '@' ON PARAMETER
				If Not spThis.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spThis.ParameterName)
				' COMPILE WHERE CLAUSE
				' ARE WE USING LIKE OR EQUALS?
				If TypeOf spThis.Value Is String Then
					' LIKE
					aslWhere.Add( _
							"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
							"] LIKE " & spThis.ParameterName)
				Else
					' NOT STRING. ASSUME EQUALS
					aslWhere.Add( _
							"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
							"] = " & spThis.ParameterName)
				End If
			Next
			' ADD WHERE TO SQL IF THERE IS ANY
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If
			' CREATE COMMAND
			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				' CREATE DATA ADAPTER
				Using daTemp As New SqlDataAdapter(cmdTemp)
					' CREATE DATA TABLE
					GetDataTableLike = New clsDtMSABoningData
					' FILL DATA TABLE
					daTemp.Fill(GetDataTableLike)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetDataTable: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' LIKE/equals filter followed by a checked ORDER BY. With no parameters this returns the whole
	''' table, sorted.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData
		Try
			' INITIALISE SQL
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' ARE PARAMETERS PRESENT?
			Dim aslWhere As New List(Of String)
			For Each spThis As SqlParameter In aspParams
				' YES. CHECK FOR LEADING '@' ON PARAMETER
				If Not spThis.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spThis.ParameterName)
				' COMPILE WHERE CLAUSE
				' ARE WE USING LIKE OR EQUALS?
				If TypeOf spThis.Value Is String Then
					' LIKE
					aslWhere.Add( _
							"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
							"] LIKE " & spThis.ParameterName)
				Else
					' NOT STRING. ASSUME EQUALS
					aslWhere.Add( _
							"[" & spThis.ParameterName.Trim(New Char() {"@"c}) & _
							"] = " & spThis.ParameterName)
				End If
			Next
			' ADD WHERE TO SQL IF THERE IS ANY
			If aslWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If
			' CHECK ORDER BY HOLDS ONLY COLUMN NAMES
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
					Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			' ADD ORDER BY TO SQL
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			' CREATE COMMAND
			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				' CREATE DATA ADAPTER
				Using daTemp As New SqlDataAdapter(cmdTemp)
					' CREATE DATA TABLE
					GetDataTableLikeSort = New clsDtMSABoningData
					' FILL DATA TABLE
					daTemp.Fill(GetDataTableLikeSort)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbMSABoningData.GetDataTable: Error retrieving data from table " & _
					"""MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Key lookup that returns a table, which holds zero or one row if the three columns form the
	''' table's key. It is empty, not Nothing, when no record matches.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	  ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDtMSABoningData
		Try
			' INITIALISE
			Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] " & _
			  "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"
			' CREATE COMMAND
			Using cmdGetData As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdGetData.CommandTimeout = 30
				' ADD FILTER PARAMETERS
				cmdGetData.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
				cmdGetData.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
				cmdGetData.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
				' CREATE DATA ADAPTER
				Using daGetData As New SqlDataAdapter(cmdGetData)
					' CREATE DATA TABLE
					GetDataTable = New clsDtMSABoningData
					' FILL DATA TABLE
					daGetData.Fill(GetDataTable)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table " & """MSABoningData"": " & ex.Message, ex)
		End Try
	End Function

#End Region    ' RECORD RETRIEVAL METHODS

End Class
