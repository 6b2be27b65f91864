' Reads rows of the Gps table into either a table object or a DataSet object, with one shared
' function per combination of filter style, sort and result shape. Each function builds a SELECT
' over the same six columns, opens its own connection, runs the command with a 15-second timeout
' and fills a new result object through a SqlDataAdapter, so no state carries over between calls.
' Filters come either as a single GpsID or as SqlParameter objects whose names double as column
' names, and the Like variants switch string values to LIKE. Sorted variants append what
' OrderByTerm returns after any WHERE clause. Any failure other than a thread abort reaches the
' caller as an ApplicationException that wraps the original error.
Imports System
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsRalbetoDbGps
	''' <summary>
	''' Filters by exact equality on every supplied parameter, joined with AND, then sorts. With no
	''' parameters it returns the whole table in the requested order.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGps
		Try

			' Collects one condition per parameter. The list stays empty when aspParams is empty,
			' and that leaves the WHERE clause out.
			Dim lstConditions As List(Of String) = New List(Of String)()
			' Each function lists the six columns explicitly, so a change to the Gps columns has
			' to be repeated in every SELECT text.
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
			Dim p As SqlParameter
			For Each p In aspParams
				' The check runs inside the Try, so this exception is caught below and wrapped
				' again; the caller sees an outer ApplicationException with this one as
				' InnerException. An element that is Nothing fails on ParameterName and is wrapped
				' the same way.
				If Not (p.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' The column name is the parameter name with the '@' trimmed off, in brackets:
				' "@EmployeeID" gives "[EmployeeID] = @EmployeeID". Parameter names must therefore
				' match column names exactly, apart from the prefix.
				lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
			Next

			If (lstConditions.Count > 0) Then
				' Two parameters @DeviceName and @EmployeeID produce " WHERE [DeviceName] =
				' @DeviceName AND [EmployeeID] = @EmployeeID".
				strSqlSelect &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
			End If

			' ORDER BY must follow the WHERE clause, so it is appended last. strOrderBy goes in as
			' written and must be a valid sort list such as "[TimeStampUTC] DESC".
			strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Each call creates a new connection, and the Using block closes it even when Fill
			' throws.
			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					' CommandTimeout is in seconds. A query that runs past 15 seconds raises a
					' SqlException, which the general catch wraps.
					cmRalbetoServer.CommandTimeout = 15
					' The same SqlParameter objects that named the conditions also supply their
					' values, so every placeholder in the WHERE text has a matching parameter. A
					' name passed twice gives two identical conditions and a duplicate parameter
					' on the command.
					cmRalbetoServer.Parameters.AddRange(aspParams)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDtGps = New clsRalbetoDtGps()
						' The connection is already open, so Fill leaves it open and the
						' surrounding Using block closes it.
						daRalbetoServer.Fill(dstRalbetoServer)
						' The result is assigned to the function name inside the Using. If Fill
						' throws, nothing is assigned and the catch throws instead, so an error
						' never comes back as a Nothing result.
						GetDataTableSort = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, and its handler comes before the general one,
			' so it is not wrapped into an ApplicationException.
			Throw

		Catch exUnhandled As Exception
			' Every table-returning overload uses this same message text, so the exact overload
			' shows only in the stack trace. The original error stays available as InnerException.
			Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Builds the filter like the exact-match overloads, except that string-valued parameters
	''' compare with LIKE, so callers put wildcards such as % or _ into the value itself. There is
	''' no ORDER BY, so the server decides the row order.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGps
		Try

			Dim lstConditions As List(Of String) = New List(Of String)()
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not (p.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' The test looks at the runtime type of Value. "@DeviceName" = "Truck%" becomes
				' "[DeviceName] LIKE @DeviceName" and matches names that start with Truck, while
				' "@EmployeeID" = 12 becomes "[EmployeeID] = @EmployeeID". A Value of Nothing or
				' DBNull is not a String, so it takes the equality branch.
				If (TypeOf (p.Value) Is String) Then
					lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If (lstConditions.Count > 0) Then
				strSqlSelect &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
			End If

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					' Values travel as parameters and are not spliced into the text. Only the
					' parameter names become part of the SQL.
					cmRalbetoServer.Parameters.AddRange(aspParams)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDtGps = New clsRalbetoDtGps()
						daRalbetoServer.Fill(dstRalbetoServer)
						GetDataTableLike = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE-or-equals filter of GetDataTableLike with the sort of GetDataTableSort.
	''' The condition loop is repeated word for word in each Like function, so a change to the
	''' matching rule has to be made in every copy.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGps
		Try

			Dim lstConditions As List(Of String) = New List(Of String)()
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not (p.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				If (TypeOf (p.Value) Is String) Then
					lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If (lstConditions.Count > 0) Then
				strSqlSelect &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
			End If

			' Appended after the WHERE text. With no parameters, the statement is the plain SELECT
			' followed directly by ORDER BY.
			strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					cmRalbetoServer.Parameters.AddRange(aspParams)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDtGps = New clsRalbetoDtGps()
						daRalbetoServer.Fill(dstRalbetoServer)
						GetDataTableLikeSort = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Fetches by GpsID alone. An ID with no matching row, 0 included, returns an empty table
	''' rather than Nothing or an error.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal intGpsID As Integer) As clsRalbetoDtGps
		Try
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID"

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					' AddWithValue infers an int parameter from the Integer argument, which is
					' then compared with [GpsID].
					cmRalbetoServer.Parameters.AddWithValue("@GpsID", intGpsID)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDtGps = New clsRalbetoDtGps()
						daRalbetoServer.Fill(dstRalbetoServer)
						GetDataTable = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' This overload is chosen when the second argument is an Integer, because an Integer cannot
	''' bind to the SqlParameter array. The sort only affects the result when several rows share the
	''' GpsID.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intGpsID As Integer) As clsRalbetoDtGps
		Try
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID ORDER BY " & OrderByTerm(strOrderBy)

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					cmRalbetoServer.Parameters.AddWithValue("@GpsID", intGpsID)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDtGps = New clsRalbetoDtGps()
						daRalbetoServer.Fill(dstRalbetoServer)
						GetDataTableSort = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Loads every row of Gps into a new DataSet, with no filter and no sort.
	''' </summary>
	Friend Shared Function GetDataSet() As clsRalbetoDsGps
		Try
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						' Passing a source-table name puts the rows into the DataSet table called
						' Gps, and Fill adds that table if the DataSet does not already have one.
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetDataSet = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			' The DataSet-returning overloads share this message text, just as the table-returning
			' ones share theirs.
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Returns the whole table sorted. The result of OrderByTerm is concatenated straight into the
	''' statement.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsGps
		Try
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] ORDER BY " & OrderByTerm(strOrderBy)

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetDataSetSort = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Applies the same exact-match rules as the parameter overload of GetDataTableSort, but
	''' returns a DataSet. A call to GetDataSet() with no arguments binds to the parameterless
	''' overload, not to this one with an empty array.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		Try

			Dim lstConditions As List(Of String) = New List(Of String)()
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not (p.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
			Next

			If (lstConditions.Count > 0) Then
				strSqlSelect &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
			End If

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					cmRalbetoServer.Parameters.AddRange(aspParams)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetDataSet = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Applies an equality filter plus a sort into a DataSet. An empty parameter list yields the
	''' same statement as GetDataSetSort(strOrderBy).
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		Try

			Dim lstConditions As List(Of String) = New List(Of String)()
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not (p.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
			Next

			If (lstConditions.Count > 0) Then
				strSqlSelect &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
			End If

			strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					cmRalbetoServer.Parameters.AddRange(aspParams)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetDataSetSort = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Uses the LIKE-for-strings filter and returns a DataSet. A string value without wildcards
	''' still goes through LIKE, so any %, _ or [ inside it acts as a pattern character rather than
	''' a literal.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		Try

			Dim lstConditions As List(Of String) = New List(Of String)()
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not (p.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				If (TypeOf (p.Value) Is String) Then
					lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If (lstConditions.Count > 0) Then
				strSqlSelect &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
			End If

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					cmRalbetoServer.Parameters.AddRange(aspParams)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetDataSetLike = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Uses the Like filter, then the sort, and fills a DataSet. This is the DataSet counterpart of
	''' GetDataTableLikeSort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		Try

			Dim lstConditions As List(Of String) = New List(Of String)()
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not (p.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				If (TypeOf (p.Value) Is String) Then
					lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If (lstConditions.Count > 0) Then
				strSqlSelect &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
			End If

			' Appended only after the optional WHERE clause, because the statement needs that
			' order.
			strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					cmRalbetoServer.Parameters.AddRange(aspParams)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetDataSetLikeSort = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Runs the same query as GetRecord(Integer). Both return a DataSet whose Gps table holds the
	''' rows with this ID, which may be none.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal intGpsID As Integer) As clsRalbetoDsGps
		Try
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID"

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					cmRalbetoServer.Parameters.AddWithValue("@GpsID", intGpsID)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetDataSet = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Returns the rows for one GpsID into a DataSet, sorted by OrderByTerm's result placed after
	''' the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intGpsID As Integer) As clsRalbetoDsGps
		Try
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID ORDER BY " & OrderByTerm(strOrderBy)

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					cmRalbetoServer.Parameters.AddWithValue("@GpsID", intGpsID)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetDataSetSort = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetDataSet: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Returns a DataSet, not a single row object. The caller takes the row from its Gps table and
	''' gets zero rows for an unknown ID.
	''' </summary>
	Friend Shared Function GetRecord(ByVal intGpsID As Integer) As clsRalbetoDsGps
		Try
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID"

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					cmRalbetoServer.Parameters.AddWithValue("@GpsID", intGpsID)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetRecord = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetRecord: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

	''' <summary>
	''' Looks up rows by exact match on any columns. Nothing limits the result to one row, so every
	''' match lands in the Gps table, and a call with no parameters returns every row.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGps
		Try

			Dim lstConditions As List(Of String) = New List(Of String)()
			Dim strSqlSelect As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
			Dim p As SqlParameter
			For Each p In aspParams
				If Not (p.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				lstConditions.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
			Next

			If (lstConditions.Count > 0) Then
				strSqlSelect &= " WHERE " & Join(lstConditions.ToArray(), " AND ")
			End If

			Using cnRalbetoServer As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbetoServer.Open()

				Using cmRalbetoServer As SqlCommand = New SqlCommand(strSqlSelect, cnRalbetoServer)
					cmRalbetoServer.CommandTimeout = 15
					' Each placeholder built from a parameter name in the loop above gets its
					' value from this same parameter.
					cmRalbetoServer.Parameters.AddRange(aspParams)

					Using daRalbetoServer As SqlDataAdapter = New SqlDataAdapter(cmRalbetoServer)
						Dim dstRalbetoServer As clsRalbetoDsGps = New clsRalbetoDsGps()
						daRalbetoServer.Fill(dstRalbetoServer, "Gps")
						GetRecord = dstRalbetoServer
					End Using
				End Using

				cnRalbetoServer.Close()

			End Using
		Catch exUnhandled As Threading.ThreadAbortException
			Throw

		Catch exUnhandled As Exception
			' Both GetRecord overloads report failures with this same message.
			Throw New ApplicationException("clsRalbetoDbGps.GetRecord: Error retrieving data from table ""Gps"": " & exUnhandled.Message, exUnhandled)
		End Try
	End Function

End Class
