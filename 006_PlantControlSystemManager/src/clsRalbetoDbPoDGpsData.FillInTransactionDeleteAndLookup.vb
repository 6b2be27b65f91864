Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPoDGpsData

#Region " Fill Routine(s) "

	''' <summary>
	''' Fills a data table with multiple rows from table "PoDGpsData" sorted according to the specified sort expression
	''' </summary>
	''' <param name="dsDataSet">Data set to fill</param>
	''' <param name="strOrderBy">Sort expression for ORDER BY clause (e.g. "[FirstName] ASC, [Surname] DESC")</param>
	''' <param name="scConnection">SQL connection to attach to command</param>
	''' <param name="stTransaction">SQL transaction to attach to command</param>
	''' <param name="aspParams">List of parameters (specify SqlParameter() and db null for SQL NULL value)</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Each parameter filters one column: its name without the '@' must equal a column name,
		' because the WHERE clause is built from the parameter names. All conditions are joined
		' with AND.
		Try

            ' Build query
            Dim strSql As String
            ' The column list is the same in every query in this file. Keep it in step with the
            ' typed table so that Fill maps every column.
            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] " & _
                     "FROM [PoDGpsData]"
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				' This check runs before any SQL is sent, so a bad name fails with the parameter
				' named in the message.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim removes '@' from both ends of the name. "@DeviceID" becomes "[DeviceID] =
				' @DeviceID", and the value travels as a parameter, not as text.
				aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam
			' With no parameters there is no WHERE clause, so every row of the table is loaded.
			If aslWhere.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", aslWhere.ToArray)
			' strOrderBy is appended as written, so it must be a complete ORDER BY expression.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create SQL command
			Using cmData As New SqlCommand(strSql, scConnection, stTransaction)
				cmData.CommandTimeout = 15
				' The parameters go onto this command after the text is built, and the names in
				' both must match. A SqlParameter can belong to only one command's collection, so
				' each call needs new instances, such as those from the Param functions.
				cmData.Parameters.AddRange(aspParams)

				' Execute SQL command
				Using daData As New SqlDataAdapter(cmData)
					' Fill adds rows to the "PoDGpsData" table of the data set and creates the
					' table if it is missing. Rows already in the table are kept, so repeated
					' calls add up.
					daData.Fill(dsDataSet, "PoDGpsData")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown as it is, so it is not wrapped in an ApplicationException
			' like other errors.
			Throw
		Catch ex As Exception
			' The original exception is kept as the inner exception, so the SQL error details
			' survive the wrap.
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills a data table with multiple rows from table "PoDGpsData" whose fields match the specified parameters
	''' </summary>
	''' <param name="dsDataSet">Data set to fill</param>
	''' <param name="scConnection">SQL connection to attach to command</param>
	''' <param name="stTransaction">SQL transaction to attach to command</param>
	''' <param name="aspParams">List of parameters (specify SqlParameter() and db null for SQL NULL value). If Param is String then LIKE operator is used, else = operator.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try

            ' Build query
            Dim strSql As String
            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] " & _
                     "FROM [PoDGpsData]"
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String values are compared with LIKE, so '%' and '_' in the value act as
				' wildcards; for example "12%" matches any text starting with 12. All other types
				' use equality.
				If TypeOf spParam.Value Is String Then
					aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If aslWhere.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", aslWhere.ToArray)

			' Create SQL command
			Using cmData As New SqlCommand(strSql, scConnection, stTransaction)
				cmData.CommandTimeout = 15
				cmData.Parameters.AddRange(aspParams)

				' Execute SQL command
				Using daData As New SqlDataAdapter(cmData)
					' No ORDER BY is added here, so the row order is whatever the server returns.
					daData.Fill(dsDataSet, "PoDGpsData")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills a data table with multiple rows from table "PoDGpsData" whose fields match the specified parameters sorted according to the specified sort expression
	''' </summary>
	''' <param name="dsDataSet">Data set to fill</param>
	''' <param name="strOrderBy">Sort expression for ORDER BY clause (e.g. "[FirstName] ASC, [Surname] DESC")</param>
	''' <param name="scConnection">SQL connection to attach to command</param>
	''' <param name="stTransaction">SQL transaction to attach to command</param>
	''' <param name="aspParams">List of parameters (specify SqlParameter() and db null for SQL NULL value). If Param is String then LIKE operator is used, else = operator.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try

            ' Build query
            Dim strSql As String
            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] " & _
                     "FROM [PoDGpsData]"
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If aslWhere.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", aslWhere.ToArray)
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create SQL command
			Using cmData As New SqlCommand(strSql, scConnection, stTransaction)
				cmData.CommandTimeout = 15
				cmData.Parameters.AddRange(aspParams)

				' Execute SQL command
				Using daData As New SqlDataAdapter(cmData)
					daData.Fill(dsDataSet, "PoDGpsData")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills a data table with a single row from table "PoDGpsData" according to the specified primary key
	''' </summary>
	''' <param name="dsDataSet">Data set to fill</param>
	''' <param name="scConnection">SQL connection to attach to command</param>
	''' <param name="stTransaction">SQL transaction to attach to command</param>
	''' <param name="intGpsDataID">Primary key field to search on</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intGpsDataID As Integer)
		' GpsDataID is the primary key, so this adds at most one row.
		Try

            ' Build query
            Dim strSql As String
            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] " & _
                     "FROM [PoDGpsData] " & _
                     "WHERE [GpsDataID] = @GpsDataID"

			Using cmData As New SqlCommand(strSql, scConnection, stTransaction)
				cmData.CommandTimeout = 15
				cmData.Parameters.AddWithValue("@GpsDataID", intGpsDataID)

				' Execute query
				Using daData As New SqlDataAdapter(cmData)
					daData.Fill(dsDataSet, "PoDGpsData")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

#End Region
#Region " Delete Row(s) Routine(s) "

	''' <summary>
	''' Deletes a single row from table "PoDGpsData" according to its primary key
	''' </summary>
	''' <param name="intGpsDataID">Primary key field to search on</param>
	Friend Shared Sub Delete(ByVal intGpsDataID As Integer)
		Try

            ' Build the query
            Dim strSql As String
            strSql = "DELETE FROM [PoDGpsData] " & _
                     "WHERE [GpsDataID] = @GpsDataID"

			' Open the connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				' This overload opens its own connection, so the delete runs outside any caller's
				' transaction and takes effect on its own.
				scConnection.Open()

				' Create the command
				Using cmData As New SqlCommand(strSql, scConnection)
					cmData.CommandTimeout = 15
					cmData.Parameters.AddWithValue("@GpsDataID", intGpsDataID)

					' Execute the query
					cmData.ExecuteNonQuery()
				End Using


				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Delete: Error deleting data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes multiple rows from table "PoDGpsData" whose fields match the specified parameters
	''' </summary>
	''' <param name="aspParams">List of parameters (specify SqlParameter() and db null for SQL NULL value)</param>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			' Build the query
            Dim strSql As String
            strSql = "DELETE FROM [PoDGpsData]"
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			' Open the connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				' The connection is opened before the WHERE clause is built. A bad parameter name
				' throws with it open, and Using still closes it.
				scConnection.Open()

				For Each spParam In aspParams
					If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next spParam
				' With no parameters there is no WHERE clause, and every row in PoDGpsData is
				' deleted.
				If aslWhere.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", aslWhere.ToArray)

				' Create the command
				Using cmData As New SqlCommand(strSql, scConnection)
					cmData.CommandTimeout = 15
					cmData.Parameters.AddRange(aspParams)

					' Execute the query
					cmData.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Delete: Error deleting data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes a single row from table "PoDGpsData" according to its primary key
	''' </summary>
	''' <param name="scConnection">SQL connection to attach to command</param>
	''' <param name="intGpsDataID">Primary key field to search on</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intGpsDataID As Integer)
		' The caller owns this connection: it must already be open, and it is not closed here. If
		' the connection has a pending transaction, use the overload that takes it, because
		' SqlClient refuses a command without one.
		Try
			' Build the query
            Dim strSql As String
            strSql = "DELETE FROM [PoDGpsData] " & _
                     "WHERE [GpsDataID] = @GpsDataID"

			' Create the command
			Using cmData As New SqlCommand(strSql, scConnection)
				cmData.CommandTimeout = 15
				cmData.Parameters.AddWithValue("@GpsDataID", intGpsDataID)

				' Execute the query
				cmData.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Delete: Error deleting data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes multiple rows from table "PoDGpsData" whose fields match the specified parameters
	''' </summary>
	''' <param name="scConnection">SQL connection to attach to command</param>
	''' <param name="aspParams">List of parameters (specify SqlParameter() and db null for SQL NULL value)</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try

            ' Build the query
            Dim strSql As String
            strSql = "DELETE FROM [PoDGpsData]"
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam
			' As above, calling this with no parameters deletes every row in the table.
			If aslWhere.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", aslWhere.ToArray)

			' Create the command
			Using cmData As New SqlCommand(strSql, scConnection)
				cmData.CommandTimeout = 15
				cmData.Parameters.AddRange(aspParams)

				' Execute the query
				cmData.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Delete: Error deleting data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes a single row from table "PoDGpsData" according to its primary key
	''' </summary>
	''' <param name="scConnection">SQL connection to attach to command</param>
	''' <param name="stTransaction">SQL transaction to attach to command</param>
	''' <param name="intGpsDataID">Primary key field to search on</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intGpsDataID As Integer)
		Try

            ' Build the query
            Dim strSql As String
            strSql = "DELETE FROM [PoDGpsData] " & _
                     "WHERE [GpsDataID] = @GpsDataID"

			' The transaction must belong to scConnection. Nothing is committed or rolled back
			' here, so the delete stands or falls with the caller's transaction.
			Using cmData As New SqlCommand(strSql, scConnection, stTransaction)
				cmData.CommandTimeout = 15
				cmData.Parameters.AddWithValue("@GpsDataID", intGpsDataID)

				' Execute the query
				cmData.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Delete: Error deleting data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes multiple rows from table "PoDGpsData" whose fields match the specified parameters
	''' </summary>
	''' <param name="scConnection">SQL connection to attach to command</param>
	''' <param name="stTransaction">SQL transaction to attach to command</param>
	''' <param name="aspParams">List of parameters (specify SqlParameter() and db null for SQL NULL value)</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try

            ' Build the query
            Dim strSql As String
            strSql = "DELETE FROM [PoDGpsData]"
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam
			' An empty parameter list deletes the whole table inside the caller's transaction.
			If aslWhere.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", aslWhere.ToArray)

			' Create the command
			Using cmData As New SqlCommand(strSql, scConnection, stTransaction)
				cmData.CommandTimeout = 15
				cmData.Parameters.AddRange(aspParams)

				' Execute the query
				cmData.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.Delete: Error deleting data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try
	End Sub

#End Region
#Region " Lookup Routine(s) "

	''' <summary>
	''' Selects a single row from a data table based on the specified parameters
	''' </summary>
	''' <param name="dtTable">DataTable to search</param>
	''' <param name="aspParams">List of filter parameters (specify SqlParameter() and db null for SQL NULL value)</param>
	''' <returns>DataRow of matching row</returns>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtPoDGpsData, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrPoDGpsData

        ' Parse filter text from parameters
        Dim strFilter As New List(Of String)
		' Builds a DataTable.Select filter, not SQL. Values are written into the expression text,
		' and column names are used without brackets.
		Try
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String comes before the IsNumeric test, so a numeric string such as "5" is
				' compared as quoted text, not as a number.
				If TypeOf spParam.Value Is String Then
					' Single quotes are doubled for the expression parser, so it's becomes
					' 'it''s'.
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr of a Boolean gives True or False, which Select accepts as literals.
					strFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					' Select needs dates between '#' marks in month/day/year order. The invariant
					' culture gives MM/dd/yyyy HH:mm:ss.fffffff whatever the user's locale.
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant culture writes '.' as the decimal separator, so 12.5 is not
					' written as 12,5 under a comma locale.
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' Any other type is rejected here, including DBNull, because IsNumeric is
					' False for it.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next spParam

			' Search
			Dim adrSearchResult() As clsRalbetoDrPoDGpsData = CType(dtTable.Select(String.Join(" AND ", strFilter.ToArray)), clsRalbetoDrPoDGpsData())

			' With no parameters the filter is empty and Select returns all rows. When several
			' rows match, only the first is returned.
			If adrSearchResult Is Nothing OrElse adrSearchResult.Length = 0 Then
				Return Nothing
			Else
				' The other matching rows are dropped without a warning.
				Return adrSearchResult(0)
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.LookupDataRowFromTable: Error filtering data in table ""PoDGpsData"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Selects data from a data table based on the specified parameters and exports the filtered table data to a new data table
	''' </summary>
	''' <param name="dtTable">DataTable to search</param>
	''' <param name="aspParams">List of filter parameters (specify SqlParameter() and db null for SQL NULL value)</param>
	''' <returns>DataTable containing matching rows</returns>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtPoDGpsData, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtPoDGpsData

		Dim aslFilter As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Dim adrSearchResult() As clsRalbetoDrPoDGpsData
		Dim drRow As clsRalbetoDrPoDGpsData
		Dim dtResult As clsRalbetoDtPoDGpsData

		Try
			' The result is a new table, so changes to it do not affect dtTable.
			dtResult = New clsRalbetoDtPoDGpsData

			' Parse filter text from parameters
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					aslFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					aslFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					aslFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aslFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					aslFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next spParam

			' Search
			adrSearchResult = CType(dtTable.Select(String.Join(" AND ", aslFilter.ToArray)), clsRalbetoDrPoDGpsData())
			If (Not (adrSearchResult Is Nothing)) Then
				For Each drRow In adrSearchResult
					' ImportRow copies the values and the RowState of each row. The source rows
					' are left in dtTable.
					dtResult.ImportRow(drRow)
				Next drRow
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.LookupDataTableFromTable: Error filtering data in table ""PoDGpsData"": " & ex.Message, ex)
		End Try

		' This is reached only when no exception was thrown, so dtResult is always set when it is
		' returned.
		LookupDataTableFromTable = dtResult

	End Function

#End Region
#Region " Parameter Routine(s) "

	''' <summary>
	''' The SqlDbType is set here rather than inferred, and each name is its column name with '@',
	''' as the query builders require.
	''' </summary>
	Friend Shared Function ParamGpsDataID(ByVal intGpsDataID As Integer) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With _
			{.ParameterName = "@GpsDataID", _
			 .SqlDbType = SqlDbType.Int, _
			 .Value = intGpsDataID}
	End Function

	Friend Shared Function ParamDeviceID(ByVal intDeviceID As Integer) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With _
			{.ParameterName = "@DeviceID", _
			 .SqlDbType = SqlDbType.Int, _
			 .Value = intDeviceID}
	End Function

	''' <summary>
	''' DateTime2 keeps the full Date precision rather than rounding as DateTime does.
	''' </summary>
	Friend Shared Function ParamTimestampUTC(ByVal dtTimestampUTC As Date) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With _
			{.ParameterName = "@TimestampUTC", _
			 .SqlDbType = SqlDbType.DateTime2, _
			 .Value = dtTimestampUTC}
	End Function

	Friend Shared Function ParamLongitude(ByVal decLongitude As Decimal) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With _
			{.ParameterName = "@Longitude", _
			 .SqlDbType = SqlDbType.Decimal, _
			 .Value = decLongitude}
	End Function

	Friend Shared Function ParamLatitude(ByVal decLatitude As Decimal) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With _
			{.ParameterName = "@Latitude", _
			 .SqlDbType = SqlDbType.Decimal, _
			 .Value = decLatitude}
	End Function

#End Region
#Region " GPS "

	''' <summary>
	''' Loads every reading whose UTC timestamp falls within the local calendar day of dtDay. The
	''' time of day in dtDay is ignored.
	''' </summary>
	Public Shared Function GetDataTableForDay(ByVal dtDay As Date) As clsRalbetoDtPoDGpsData

		Dim dtResult As clsRalbetoDtPoDGpsData

		Try

            ' Build the query
            Dim strSql As String
            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] " & _
                     "FROM [PoDGpsData] " & _
                     "WHERE [TimestampUTC] >= @FromTimestamp AND [TimestampUTC] < @ToTimestamp"

            ' Open the connection
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
				' Uses its own connection with no transaction, like the key-only Delete.
				cn.Open()

				Using cm As New SqlCommand(strSql, cn)
					cm.CommandTimeout = 15
					' SpecifyKind marks the midnight as local even when dtDay has Utc or
					' Unspecified kind, so ToUniversalTime always shifts it. At UTC+2, local 00:00
					' becomes 22:00 UTC on the previous day.
					cm.Parameters.Add("@FromTimestamp", SqlDbType.DateTime2).Value = DateTime.SpecifyKind(dtDay.Date, DateTimeKind.Local).ToUniversalTime()
					' The end bound is the next local midnight in UTC and is exclusive ('<' in the
					' query). A reading exactly at that instant belongs to the next call.
					cm.Parameters.Add("@ToTimestamp", SqlDbType.DateTime2).Value = DateTime.SpecifyKind(dtDay.Date.AddDays(1), DateTimeKind.Local).ToUniversalTime()
					Using sdaSqlDataAdapter As New SqlDataAdapter(cm)
						dtResult = New clsRalbetoDtPoDGpsData
						' Fill(DataTable) loads straight into the typed table and matches columns
						' by name.
						sdaSqlDataAdapter.Fill(dtResult)
					End Using
				End Using
				cn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTableForDay: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
		End Try

		' Only reached after a successful fill, because any error throws.
		Return dtResult

	End Function

#End Region

#Region " Typed DataTable "

    Partial Friend Class clsRalbetoDtPoDGpsData
        Inherits TypedTableBase(Of clsRalbetoDrPoDGpsData)

        Public Sub New()
            MyBase.New()
            ' The name must match the one the Fill routines use ("PoDGpsData"), so that filled
            ' rows land in this table type.
            Me.TableName = "PoDGpsData"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only the settings that differ from the owning DataSet's. The table must belong to
        ''' a DataSet, because table.DataSet is read directly.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' After deserialization the columns already exist, so InitVars only links the fields
            ' to them, where InitClass would create them.
            Me.InitVars()
        End Sub

        Public ReadOnly Property GpsDataIDColumn() As DataColumn
            Get
                Return m_dcGpsDataID
            End Get
        End Property

        Public ReadOnly Property DeviceIDColumn() As DataColumn
            Get
                Return m_dcDeviceID
            End Get
        End Property

        Public ReadOnly Property TimestampUTCColumn() As DataColumn
            Get
                Return m_dcTimestampUTC
            End Get
        End Property

        Public ReadOnly Property LongitudeColumn() As DataColumn
            Get
                Return m_dcLongitude
            End Get
        End Property

        Public ReadOnly Property LatitudeColumn() As DataColumn
            Get
                Return m_dcLatitude
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The row is cast to the typed row. An index outside 0 to Count - 1 throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrPoDGpsData
            Get
                Return CType(Me.Rows(index), clsRalbetoDrPoDGpsData)
            End Get
        End Property

    End Class

#End Region

End Class
