' Reads and writes rows of the PoDDevice table through ADO.NET, as the update and query part of
' the partial class clsRalbetoDbPoDDevice. The updates run on a connection and transaction that
' the caller supplies, so they commit or roll back with the caller's other work. The reads open a
' connection of their own. The filtered reads and the parameter-list update turn each SqlParameter
' name into a column name, so a parameter called @DeviceName filters or sets [DeviceName]. Results
' come back either as the typed table clsRalbetoDtPoDDevice or as its first row. Any failure other
' than a thread abort is rethrown as an ApplicationException that keeps the original as its inner
' exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbPoDDevice

#Region "Public Constants - Field Names"
#End Region


#Region "Methods to update records - not dependent on the row being dirty"

	''' <summary>
	'''		Update a record (not dependent on the row being dirty)
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intDeviceID As Integer, strDeviceName As String, dtLastTimestampUTC As Date?, decLastLongitude As Decimal?, decLastLatitude As Decimal?)

		Try

			' All four non-key columns are always written, so a caller changing only one must pass
			' the current values of the others. DeviceID only locates the row and is never
			' changed.
			Dim strSQL As String = "UPDATE [PoDDevice] SET " & _
			 "[DeviceName] = @DeviceName" & ", " & _
			 "[LastTimestampUTC] = @LastTimestampUTC" & ", " & _
			 "[LastLongitude] = @LastLongitude" & ", " & _
			 "[LastLatitude] = @LastLatitude" & " " & _
			 "WHERE [DeviceID] = @DeviceID"

			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				' Fifteen seconds is the limit every command in this file uses. A timeout raises a
				' SqlException, which the Catch below wraps.
				cmdTemp.CommandTimeout = 15

				' SqlClient binds parameters by name, so the order of the Add calls does not have
				' to match the order of the placeholders in the SQL.
				cmdTemp.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
				' No size is given, so SqlClient takes the length from the value sent.
				cmdTemp.Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = strDeviceName
				' A parameter whose Value is Nothing counts as not supplied and makes the command
				' fail. DBNull.Value is what writes SQL NULL, so an empty dtLastTimestampUTC
				' clears the column.
				If dtLastTimestampUTC.HasValue = False Then
					cmdTemp.Parameters.Add("@LastTimestampUTC", SqlDbType.DateTime2).Value = DBNull.Value
				Else
					cmdTemp.Parameters.Add("@LastTimestampUTC", SqlDbType.DateTime2).Value = dtLastTimestampUTC
				End If
				If decLastLongitude.HasValue = False Then
					cmdTemp.Parameters.Add("@LastLongitude", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdTemp.Parameters.Add("@LastLongitude", SqlDbType.Decimal).Value = decLastLongitude
				End If
				If decLastLatitude.HasValue = False Then
					cmdTemp.Parameters.Add("@LastLatitude", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdTemp.Parameters.Add("@LastLatitude", SqlDbType.Decimal).Value = decLastLatitude
				End If

				' The affected-row count is not read, so a DeviceID with no matching row changes
				' nothing and raises no error.
				cmdTemp.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is passed on unchanged so that it is not reported as a data error.
			Throw
		Catch ex As Exception
			' Every other failure, such as a bad connection, a timeout or a constraint error,
			' becomes an ApplicationException. Its message names the method and table, and its
			' InnerException holds the original.
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Update: Error updating record in table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	'''		Update a record from a RalbetoDrPoDDevice (not dependent on the row being dirty)
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)

		Try

			' This is the same statement as the field-by-field overload; only the source of the
			' values differs.
			Dim strSQL As String = "UPDATE [PoDDevice] SET " &
			 "[DeviceName] = @DeviceName" & ", " &
			 "[LastTimestampUTC] = @LastTimestampUTC" & ", " &
			 "[LastLongitude] = @LastLongitude" & ", " &
			 "[LastLatitude] = @LastLatitude" & " " &
			 "WHERE [DeviceID] = @DeviceID"

			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 15

				' Each value is taken from the row as it stands and passed straight through. A
				' DBNull already in a column is therefore written as NULL without the HasValue
				' checks the other overload needs.
				cmdTemp.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow.Item(FieldNameDeviceID)
				cmdTemp.Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDeviceName)
				cmdTemp.Parameters.Add("@LastTimestampUTC", SqlDbType.DateTime2).Value = drRow.Item(FieldNameLastTimestampUTC)
				cmdTemp.Parameters.Add("@LastLongitude", SqlDbType.Decimal).Value = drRow.Item(FieldNameLastLongitude)
				cmdTemp.Parameters.Add("@LastLatitude", SqlDbType.Decimal).Value = drRow.Item(FieldNameLastLatitude)

				cmdTemp.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Update: Error updating record in table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	'''		Update a record (not dependent on the row being dirty)
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intDeviceID As Integer, ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		' Collects one "[Column] = @Column" assignment for each parameter passed.
		Dim lstFields As New List(Of String)

		Try

			For Each spParam As SqlParameter In aspParams
				' The parameter name doubles as the column name, so it must start with '@'. The
				' first bad name aborts the call before any SQL runs.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' TrimStart drops the leading '@' for the column part and keeps the full name as
				' the placeholder, so @DeviceName becomes "[DeviceName] = @DeviceName".
				lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' With @DeviceName and @LastLatitude this yields UPDATE [PoDDevice] SET [DeviceName] =
			' @DeviceName, [LastLatitude] = @LastLatitude WHERE [DeviceID] = @DeviceID. Only the
			' named columns change, and at least one parameter is needed to form the SET list.
			strSQL = "UPDATE [PoDDevice] SET " & String.Join(", ", lstFields.ToArray) & " WHERE [DeviceID] = @DeviceID"

			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 15

				' The key is always bound here from intDeviceID, so aspParams should not also
				' carry @DeviceID.
				cmdTemp.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
				' The caller's own SqlParameter objects are added, so their types, sizes and
				' values are used exactly as built.
				cmdTemp.Parameters.AddRange(aspParams)

				cmdTemp.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Update: Error updating record in table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Sub

#End Region


#Region "GetDataRow Methods"

	''' <summary>
	''' Returns the first row of an unfiltered, unordered read of the whole table, or Nothing when
	''' the table is empty. Which row comes first is left to the server.
	''' </summary>
	Friend Shared Function GetDataRow() As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice

		GetDataRow = Nothing

		Try
			Dim strSQL As String

			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

			' Every read opens its own connection from Connection.RalbetoConnectionString. It does not
			' share the caller's connection or transaction used by Update.
			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				' The connection is opened before Fill, so Fill leaves it open and the explicit
				' Close below ends it. If Fill throws, the Using still closes it.
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15

					Using daTemp As New SqlDataAdapter(cmdTemp)

						' The typed table belongs to this block, and the row picked out of it
						' before the block ends is what the caller receives.
						Using dt As New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice
							daTemp.Fill(dt)
							' Rows.Count is checked first, so an empty result keeps the Nothing
							' set above instead of failing on Rows(0).
							If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)
						End Using

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataRow: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns the first row whose columns equal all the given parameter values, or Nothing when
	''' none match. With no parameters it reads the whole table like the parameterless overload.
	''' </summary>
	Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice

		GetDataRow = Nothing

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstFields As New List(Of String)

			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' Trim removes '@' from both ends of the name. For example, @DeviceName with the
				' value "Gate 3" adds [DeviceName] = @DeviceName.
				lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' The conditions are joined with AND, so every parameter must match. A parameter whose
			' value is DBNull matches no row, because comparing with NULL by = is not true under
			' default SQL null handling.
			If lstFields.Count > 0 Then strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")

			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15
					' The same SqlParameter objects that named the columns now supply the values,
					' so each placeholder in the WHERE clause has a binding.
					cmdTemp.Parameters.AddRange(aspParams)

					Using daTemp As New SqlDataAdapter(cmdTemp)

						Using dt As New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice
							daTemp.Fill(dt)
							If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)
						End Using

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataRow: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice

		GetDataRowLike = Nothing

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstFields As New List(Of String)

			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' The choice depends on the runtime type of Value, not on the column or SqlDbType.
				' A string sent for a numeric column therefore still gets LIKE.
				If TypeOf (spParam.Value) Is String Then
					lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstFields.Count > 0 Then strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")

			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15
					cmdTemp.Parameters.AddRange(aspParams)

					Using daTemp As New SqlDataAdapter(cmdTemp)

						Using dt As New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice
							daTemp.Fill(dt)
							' Only the first match is returned. When a broad pattern matches
							' several rows, the rest are dropped, in whatever order the server
							' returned them.
							If dt.Rows.Count > 0 Then GetDataRowLike = CType(dt.Rows(0), clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)
						End Using

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataRow: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''		For the Primary Key(s)
	''' </summary>
	Friend Shared Function GetDataRow(intDeviceID As Integer) As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice

		GetDataRow = Nothing

		Try
			Dim strSQL As String

			' Unlike the other filtered reads, this SQL is fixed, and only DeviceID is bound.
			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"

			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15
					' AddWithValue infers SqlDbType.Int from the Integer argument.
					cmdTemp.Parameters.AddWithValue("@DeviceID", intDeviceID)

					Using daTemp As New SqlDataAdapter(cmdTemp)

						Using dt As New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice
							daTemp.Fill(dt)
							' If no row has this id, the result stays Nothing.
							If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)
						End Using

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataRow: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

#End Region


#Region "GetDataTable Methods"

	''' <summary>
	''' Returns every row of the table in no set order. An empty table yields an empty typed table,
	''' never Nothing.
	''' </summary>
	Friend Shared Function GetDataTable() As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice

		Try
			Dim strSQL As String

			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"


			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15

					Using daTemp As New SqlDataAdapter(cmdTemp)

						' The function's return variable is filled in place. If Open or Fill
						' throws, the Catch rethrows, so a partly filled table is never returned.
						GetDataTable = New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice()
						daTemp.Fill(GetDataTable)

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns the whole table in the order described by strOrderBy.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String) As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice

		Try
			Dim strSQL As String

			' Only column names, each with an optional ASC or DESC, may appear, because the text
			' is joined into the SQL rather than passed as a parameter. "[DeviceName] DESC,
			' DeviceID" passes, while quotes, semicolons, parentheses and "--" are rejected.
			If strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, SortListOrBlankPattern) = False Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

			' A Nothing strOrderBy skips the pattern check above and reaches OrderByTerm as is.
			' Whatever OrderByTerm returns is appended after ORDER BY.
			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] ORDER BY " & OrderByTerm(strOrderBy)

			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15

					Using daTemp As New SqlDataAdapter(cmdTemp)

						GetDataTableSort = New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice()
						daTemp.Fill(GetDataTableSort)

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns all rows whose columns equal every parameter value, or the whole table when no
	''' parameters are passed. No match gives an empty table, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstFields As New List(Of String)

			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"


			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' The same name-to-column mapping as GetDataRow, so @LastLongitude filters
				' [LastLongitude].
				lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstFields.Count > 0 Then strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")

			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15
					' The caller's parameters supply the values for the placeholders built in the
					' loop above.
					cmdTemp.Parameters.AddRange(aspParams)

					Using daTemp As New SqlDataAdapter(cmdTemp)

						GetDataTable = New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice()
						daTemp.Fill(GetDataTable)

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Combines the equality filter of GetDataTable with a checked sort clause.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstFields As New List(Of String)

			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"


			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' The WHERE clause has to be complete before ORDER BY is appended, because SQL
			' requires that order.
			If lstFields.Count > 0 Then strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")

			' The sort text is checked only after the parameter names, so a bad parameter name is
			' reported before a bad ORDER BY.
			If strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, SortListOrBlankPattern) = False Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15
					cmdTemp.Parameters.AddRange(aspParams)

					Using daTemp As New SqlDataAdapter(cmdTemp)

						GetDataTableSort = New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice()
						daTemp.Fill(GetDataTableSort)

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns all rows matching the filter, with String values compared by LIKE and all other
	''' values by =.
	''' </summary>
	Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstFields As New List(Of String)

			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"


			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' For @DeviceName set to "%North%" and @DeviceID set to 4, this yields WHERE
				' [DeviceName] LIKE @DeviceName AND [DeviceID] = @DeviceID.
				If TypeOf (spParam.Value) Is String Then
					lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstFields.Count > 0 Then strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")

			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15
					cmdTemp.Parameters.AddRange(aspParams)

					Using daTemp As New SqlDataAdapter(cmdTemp)

						GetDataTableLike = New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice()
						daTemp.Fill(GetDataTableLike)

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Applies the same filter as GetDataTableLike, followed by a checked ORDER BY.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstFields As New List(Of String)

			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"


			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf (spParam.Value) Is String Then
					lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause, and the whole table is returned in the
			' requested order.
			If lstFields.Count > 0 Then strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")

			' As in GetDataTableSort, the check follows the filter loop, so parameter name errors
			' are raised first.
			If strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, SortListOrBlankPattern) = False Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15
					cmdTemp.Parameters.AddRange(aspParams)

					Using daTemp As New SqlDataAdapter(cmdTemp)

						GetDataTableLikeSort = New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice()
						daTemp.Fill(GetDataTableLikeSort)

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''		For the Primary Key(s)
	''' </summary>
	Friend Shared Function GetDataTable(intDeviceID As Integer) As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice

		Try
			Dim strSQL As String

			' Returns a typed table rather than a single row. It is empty, not Nothing, when no
			' device has this id.
			strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"

			Using cnDB As New SqlConnection(Connection.RalbetoConnectionString)
				cnDB.Open()

				Using cmdTemp As New SqlCommand(strSQL, cnDB)
					cmdTemp.CommandTimeout = 15
					' AddWithValue infers SqlDbType.Int from the Integer argument, matching the
					' explicit Int used by Update.
					cmdTemp.Parameters.AddWithValue("@DeviceID", intDeviceID)

					Using daTemp As New SqlDataAdapter(cmdTemp)

						GetDataTable = New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice()
						daTemp.Fill(GetDataTable)

					End Using
				End Using

				cnDB.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
		End Try

	End Function

#End Region


End Class
