Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbGps

#Region "Fields"

#End Region

#Region "Methods"

#Region "Functions"

	'Checks that a sort order holds only column names, brackets, commas and sort directions
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' Nothing and the empty string both pass, since the pattern allows zero characters, and
		' they leave the rows unsorted. Only column names, each with an optional ASC or DESC, are
		' allowed. So "[TimeStampUTC] DESC, DeviceName" passes, while "Latitude -- x" fails on the
		' hyphens.
		If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If
		Return OrderByTerm(strOrderBy)
	End Function

	'Get the datatable with a WHERE clause. Uses LIKE for all string comparisons.
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
											ByVal stTransaction As SqlTransaction, _
											ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGps
		' An empty parameter array adds no WHERE clause and returns every row. Several parameters
		' are joined with AND, so a row must match all of them. stTransaction must be the
		' transaction pending on scConnection, or Nothing when none is open, because SqlCommand
		' will not run on a connection with a pending transaction it was not given.
		Try
			Dim strSql As String
			Dim aryQuery As New List(Of String)

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			'--Parse the parameters
			For Each spCurrent As SqlParameter In aspParams
				'--All parameters must start with "@" (prevents passing in column names)
				If spCurrent.ParameterName.StartsWith("@") = False Then
					' This prefix check is the only rule applied to a caller's parameter name
					' before the rest of it is used as a column name.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				'--Strings are compared using LIKE, all others with "="
				If TypeOf (spCurrent.Value) Is String Then
					' The name with its '@' trimmed becomes the column, so "@DeviceName" gives
					' "[DeviceName] LIKE @DeviceName". Any % or _ wildcards come from the caller's
					' value, and a value without them matches only the same text.
					aryQuery.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					' Every non-string value uses "=", DBNull included. A comparison with NULL is
					' never true in SQL, so a DBNull value selects no rows.
					aryQuery.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			'--Add parameterized WHERE clause
			If aryQuery.Count > 0 Then strSql &= " WHERE " & Join(aryQuery.ToArray, " AND ")

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				' Fifteen seconds replaces the ADO.NET default of thirty. A slower query ends in a
				' timeout, which the catch below wraps.
				cmdData.CommandTimeout = 15
				' Each SqlParameter can belong to only one parameter collection at a time, and
				' disposing the command does not release it. Callers must pass new parameter
				' objects on every call, because reusing the same instances in a later query
				' throws.
				cmdData.Parameters.AddRange(aspParams)
				' Fill opens scConnection if it is closed and closes it again afterwards; a
				' connection that is already open stays open.
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim dt As New clsRalbetoDtGps
					' Fill matches result columns to the typed table's columns by name, so the
					' selected column names must stay in step with clsRalbetoDtGps.
					sdaData.Fill(dt)
					Return dt
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown as is so it keeps its own type instead of being wrapped
			' below.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped in one ApplicationException with the original as the
			' inner exception, including the name check thrown above.
			Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'Get the datatable with a WHERE clause. Uses LIKE for all string comparisons. Can also specify a sort order.
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
												ByVal scConnection As SqlConnection, _
												ByVal stTransaction As SqlTransaction, _
												ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGps
		Try
			Dim strSql As String
			Dim aryQuery As New List(Of String)

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			'--Parse the parameters
			For Each spCurrent As SqlParameter In aspParams
				'--All parameters must start with "@" (prevents passing in column names)
				If spCurrent.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				'--Strings are compared using LIKE, all others with "="
				If TypeOf (spCurrent.Value) Is String Then
					aryQuery.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					aryQuery.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next
			'--Add parameterized WHERE clause
			If aryQuery.Count > 0 Then strSql &= " WHERE " & Join(aryQuery.ToArray, " AND ")

			'--Add the sort clause
			strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddRange(aspParams)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim dt As New clsRalbetoDtGps
					sdaData.Fill(dt)
					Return dt
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'Gets the DataTable for the given ID
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										ByVal intGpsID As Integer) As clsRalbetoDtGps
		' An ID with no matching row returns an empty table, not Nothing or an error.
		Try
			Dim strSql As String

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID"

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddWithValue("@GpsID", intGpsID)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim dt As New clsRalbetoDtGps
					sdaData.Fill(dt)
					Return dt
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'The datatable (by primary key) with a custom sort order
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
											ByVal scConnection As SqlConnection, _
											ByVal stTransaction As SqlTransaction, _
											ByVal intGpsID As Integer) As clsRalbetoDtGps
		' The sort order is still checked, even though the filter is on a single ID.
		Try
			Dim strSql As String

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID ORDER BY " & CheckOrderBy(strOrderBy)

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddWithValue("@GpsID", intGpsID)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim dt As New clsRalbetoDtGps
					sdaData.Fill(dt)
					Return dt
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'Gets the DataSet
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
									  ByVal stTransaction As SqlTransaction ) As clsRalbetoDsGps
		' A call that passes only a connection and a transaction binds here rather than to the
		' ParamArray overload, and it returns every row.
		Try
			Dim strSql As String

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					' The table name "Gps" sends rows into the dataset's table of that name. Under
					' any other name the adapter would add a separate table.
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'The dataset extract with a custom sort order
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
										  ByVal scConnection As SqlConnection, _
										  ByVal stTransaction As SqlTransaction ) As clsRalbetoDsGps
		Try
			Dim strSql As String

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] ORDER BY " & CheckOrderBy(strOrderBy)

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'The Dataset (all columns) with a WHERE clause and no sort order
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
									  ByVal stTransaction As SqlTransaction, _
									  ByVal ParamArray  aspParams() As SqlParameter) As clsRalbetoDsGps
		Try
			Dim strSql As String
			Dim aryQuery As New List(Of String)

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			'--Parse the parameters
			For Each spCurrent As SqlParameter In aspParams
				'--All parameters must start with "@" (prevents passing in column names)
				If spCurrent.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				' Unlike the Like variants, strings are compared with "=" here too, so % and _ in
				' a value are matched as plain characters.
				aryQuery.Add("[" & spCurrent.ParameterName.Trim( New Char() {"@"c} ) & "] = " & spCurrent.ParameterName )
			Next
			'--Add parameterized WHERE clause
			If aryQuery.Count > 0 Then strSql &= " WHERE " & Join(aryQuery.ToArray, " AND ")

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddRange(aspParams)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'The Dataset (all columns) with a WHERE clause. Can also specify a sort order.
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
										  ByVal scConnection As SqlConnection, _
										  ByVal stTransaction As SqlTransaction, _
										  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		Try
			Dim strSql As String
			Dim aryQuery As New List(Of String)

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			'--Parse the parameters
			For Each spCurrent As SqlParameter In aspParams
				'--All parameters must start with "@" (prevents passing in column names)
				If spCurrent.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				aryQuery.Add("[" & spCurrent.ParameterName.Trim( New Char() {"@"c} ) & "] = " & spCurrent.ParameterName )
			Next
			'--Add parameterized WHERE clause
			If aryQuery.Count > 0 Then strSql &= " WHERE " & Join(aryQuery.ToArray, " AND ")

			'--Add sort statement
			strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddRange(aspParams)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'The Dataset (all columns) with a WHERE clause. Uses LIKE for all string comparisons.
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
										  ByVal stTransaction As SqlTransaction, _
										  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		Try
			Dim strSql As String
			Dim aryQuery As New List(Of String)

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			'--Parse the parameters
			For Each spCurrent As SqlParameter In aspParams
				'--All parameters must start with "@" (prevents passing in column names)
				If spCurrent.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				'--Strings are compared using LIKE, all others with "="
				If TypeOf (spCurrent.Value) Is String Then
					aryQuery.Add("[" & spCurrent.ParameterName.Trim( New Char() {"@"c} ) & "] LIKE " & spCurrent.ParameterName )
				Else
					aryQuery.Add("[" & spCurrent.ParameterName.Trim( New Char() {"@"c} ) & "] = " & spCurrent.ParameterName )
				End If
			Next
			'--Add parameterized WHERE clause
			If aryQuery.Count > 0 Then strSql &= " WHERE " & Join(aryQuery.ToArray, " AND ")

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddRange(aspParams)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'Like Dataset with a WHERE clause. Uses LIKE for all string comparisons. Can also specify a sort order.
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
											  ByVal scConnection As SqlConnection, _
											  ByVal stTransaction As SqlTransaction, _
											  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		Try
			Dim strSql As String
			Dim aryQuery As New List(Of String)

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			'--Parse the parameters
			For Each spCurrent As SqlParameter In aspParams
				'--All parameters must start with "@" (prevents passing in column names)
				If spCurrent.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				'--Strings are compared using LIKE, all others with "="
				If TypeOf (spCurrent.Value) Is String Then
					aryQuery.Add("[" & spCurrent.ParameterName.Trim( New Char() {"@"c} ) & "] LIKE " & spCurrent.ParameterName )
				Else
					aryQuery.Add("[" & spCurrent.ParameterName.Trim( New Char() {"@"c} ) & "] = " & spCurrent.ParameterName )
				End If
			Next
			'--Add parameterized WHERE clause
			If aryQuery.Count > 0 Then strSql &= " WHERE " & Join(aryQuery.ToArray, " AND ")

			'--Add sort statement
			strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddRange(aspParams)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'Gets the Dataset corresponding to the given ID (in a DataSet)
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
									  ByVal stTransaction As SqlTransaction, _
									  ByVal intGpsID As Integer) As clsRalbetoDsGps
		' An ID with no matching row gives a dataset whose Gps table is empty.
		Try
			Dim strSql As String

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID"

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddWithValue("@GpsID", intGpsID)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'Get the row for the record by primary key (if any)
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
									 ByVal stTransaction As SqlTransaction, _
									 ByVal intGpsID As Integer) As clsRalbetoDsGps
		Try
			Dim strSql As String

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID"

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddWithValue("@GpsID", intGpsID)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetRecord: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'Get the corresponding row for a given where clause
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
									 ByVal stTransaction As SqlTransaction, _
									 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		' Every row that meets all the equality conditions is returned, so the dataset can hold
		' more than one row, or none.
		Try
			Dim strSql As String
			Dim aryQuery As New List(Of String)

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			'--Parse the parameters
			For Each spCurrent As SqlParameter In aspParams
				'--All parameters must start with "@" (prevents passing in column names)
				If spCurrent.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				' Strings use "=" here as well, so this overload matches exact values only.
				' GetRecordLike is the one that uses LIKE.
				aryQuery.Add("[" & spCurrent.ParameterName.Trim( New Char() {"@"c} ) & "] = " & spCurrent.ParameterName )
			Next
			'--Add parameterized WHERE clause
			If aryQuery.Count > 0 Then strSql &= " WHERE " & Join(aryQuery.ToArray, " AND ")

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddRange(aspParams)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetRecord: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'Get the corresponding row for a given where clause (uses LIKE for string comparisons)
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
										 ByVal stTransaction As SqlTransaction, _
										 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		Try
			Dim strSql As String
			Dim aryQuery As New List(Of String)

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			'--Parse the parameters
			For Each spCurrent As SqlParameter In aspParams
				'--All parameters must start with "@" (prevents passing in column names)
				If spCurrent.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				'--Strings are compared using LIKE, other types with "="
				If TypeOf (spCurrent.Value) Is String Then
					aryQuery.Add("[" & spCurrent.ParameterName.Trim( New Char() {"@"c} ) & "] LIKE " & spCurrent.ParameterName )
				Else
					aryQuery.Add("[" & spCurrent.ParameterName.Trim( New Char() {"@"c} ) & "] = " & spCurrent.ParameterName )
				End If
			Next
			'--Add parameterized WHERE clause
			If aryQuery.Count > 0 Then strSql &= " WHERE " & Join(aryQuery.ToArray, " AND ")

			'--Get the data
			Using cmdData As New SqlCommand(strSql, scConnection, stTransaction)
				cmdData.CommandTimeout = 15
				cmdData.Parameters.AddRange(aspParams)
				Using sdaData As New SqlDataAdapter(cmdData)
					Dim ds As New clsRalbetoDsGps
					sdaData.Fill(ds, "Gps")
					Return ds
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetRecord: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Function

	'Fill the DataSet with the table
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			Dim strSql As String

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
			'--Get the data
			Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				' This method opens its own connection from Connection.RalbetoConnectionString, so the
				' read takes no part in any caller's transaction.
				cnConnection.Open()
				Using cmdData As New SqlCommand(strSql, cnConnection)
					cmdData.CommandTimeout = 15
					Using sdaData As New SqlDataAdapter(cmdData)
						' Rows are added to whatever the "Gps" table already holds, because Fill
						' does not clear the table first.
						sdaData.Fill(dsDataSet, "Gps")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Sub

	'Fill the DataSet with the table with a custom sort order
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			Dim strSql As String

			'--Build the sql string, parameterize all parameters
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] ORDER BY " & CheckOrderBy(strOrderBy)
			'--Get the data
			Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				cnConnection.Open()
				Using cmdData As New SqlCommand(strSql, cnConnection)
					cmdData.CommandTimeout = 15
					Using sdaData As New SqlDataAdapter(cmdData)
						' As in Fill, rows are added to the existing "Gps" table. Its current rows
						' are not removed or re-sorted.
						sdaData.Fill(dsDataSet, "Gps")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#End Region

End Class
