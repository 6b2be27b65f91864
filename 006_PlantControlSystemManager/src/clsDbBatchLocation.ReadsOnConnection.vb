' Reads rows of the BatchLocation table through a SqlConnection supplied by the caller and returns
' them as one typed row, a typed table or a typed data set. Each public method builds a SELECT
' over the same three columns. It may add a WHERE clause built from an ID or from caller
' SqlParameters, and may append an ORDER BY that must first pass ValidateOrderBy. A SqlDataAdapter
' then fills a new clsDtBatchLocation or clsDsBatchLocation. Every failure except a thread abort
' is rethrown as an ApplicationException that carries the original as its inner exception.
Partial Friend NotInheritable Class clsDbBatchLocation
	#Region " Public GetDataRow Methods "

	''' <summary>
	''' Returns the first row whose fldBatchLocationID equals the argument, cast to the typed row
	''' class, or Nothing when the query returns no rows.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldBatchLocationID As Long) As clsDrBatchLocation
		' Set here so that leaving the Try without reaching the Return yields Nothing explicitly
		' rather than through the implicit default.
		GetDataRow = Nothing

		Try
			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation] " _
			 & "WHERE [fldBatchLocationID] = @fldBatchLocationID"

			' Fill opens the connection itself if it is closed and closes it again afterwards. A
			' connection that is already open is left open, so the caller keeps control of its
			' state.
			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				' After thirty seconds the command is abandoned with a timeout exception, which
				' the general Catch below wraps.
				cmSelect.CommandTimeout = 30

				' AddWithValue infers bigint from the Long argument, so the ID is passed as a
				' value and is never concatenated into the SQL text.
				cmSelect.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					' The typed table defines the columns and the row class, and filling it
					' directly is what makes the DirectCast below valid.
					Using dtData As New clsDtBatchLocation
						daAdapter.Fill(dtData)

						If dtData.Rows.Count > 0 Then
							' Only the first row is returned, and any further matching rows are
							' dropped.
							Return DirectCast(dtData.Rows(0), clsDrBatchLocation)
						End If
					End Using
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			' Caught ahead of the general handler so that a thread abort propagates as itself
			' instead of being wrapped in an ApplicationException; this Catch must stay first.
			Throw
		Catch ex As Exception
			' Wraps every other failure, including timeout, connection and SQL errors, putting the
			' method and table in the message and the original exception in InnerException.
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	#End Region

	#Region " Public GetDataTable Methods "

	''' <summary>
	''' Returns all rows of the table, unfiltered and in whatever order the server produces them.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDtBatchLocation
		Try
			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					' Assigning to the function name makes this table the return value once Fill
					' completes. If Fill throws, the Catch rethrows and no table is returned.
					GetDataTable = New clsDtBatchLocation
					daAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Works like the unfiltered GetDataTable, but the server sorts by strOrderBy, for example
	''' "fldBatchLocationDescription DESC, fldBatchLocationID".
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDtBatchLocation
		Try
			' ValidateOrderBy runs while the string is being built, so invalid sort text throws
			' before any command exists. That ArgumentException is caught below and rethrown as an
			' ApplicationException.
			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation] " _
			 & "ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataTableSort = New clsDtBatchLocation
					daAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the rows that match every supplied parameter by equality, taking each parameter's
	''' name without the '@' as the column name. With no parameters there is no WHERE clause and all
	''' rows come back.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBatchLocation
		Try
			Dim lstrWheres As New List(Of String)

			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			' Example: @fldBatchLocationActive = True and @fldBatchLocationID = 7 produce "WHERE
			' [fldBatchLocationActive] = @fldBatchLocationActive AND [fldBatchLocationID] =
			' @fldBatchLocationID".
			For Each spParam In aspParams
				' A name without the leading '@' throws before any SQL runs. The throw is inside
				' the Try, so callers receive it wrapped by the general Catch.
				If spParam.ParameterName.StartsWith("@") Then
					' Trim strips '@' from both ends of the name, so "@fldBatchLocationID" becomes
					' the column [fldBatchLocationID] while the unchanged name serves as the
					' placeholder.
					lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
			Next

			' This check keeps an empty parameter list from leaving a dangling WHERE in the
			' statement.
			If lstrWheres.Count > 0 Then
				strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
			End If

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30
				' The caller's own parameter objects are attached, so each placeholder written
				' above is bound to the value it was built from.
				cmSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataTable = New clsDtBatchLocation
					daAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Applies the same filtering as the parameter overload of GetDataTable and appends the
	''' validated ORDER BY after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBatchLocation
		Try
			Dim lstrWheres As New List(Of String)

			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") Then
					lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
			Next

			If lstrWheres.Count > 0 Then
				strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
			End If

			' Appended after the optional WHERE so the clauses stay in SELECT, FROM, WHERE, ORDER
			' BY order whether or not any parameters were given.
			strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataTableSort = New clsDtBatchLocation
					daAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Filters like the parameter overload of GetDataTable, except that a parameter whose value is
	''' a String is compared with LIKE. The caller controls the match by putting % or _ wildcards
	''' into the value.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBatchLocation
		Try
			Dim lstrWheres As New List(Of String)

			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") Then
					' The test is on the runtime type of Value. A DBNull or numeric value falls
					' through to "=", while any String, even an empty one, gets LIKE. Example:
					' @fldBatchLocationDescription = "Mix%" yields "[fldBatchLocationDescription]
					' LIKE @fldBatchLocationDescription" and matches descriptions that start with
					' Mix.
					If TypeOf spParam.Value Is String Then
						lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
					Else
						lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
			Next

			If lstrWheres.Count > 0 Then
				strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
			End If

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataTableLike = New clsDtBatchLocation
					daAdapter.Fill(GetDataTableLike)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
	''' GetDataTableSort.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBatchLocation
		Try
			Dim lstrWheres As New List(Of String)

			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") Then
					If TypeOf spParam.Value Is String Then
						lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
					Else
						lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
			Next

			If lstrWheres.Count > 0 Then
				strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
			End If

			' Like the other sorted variants, the ORDER BY goes after the optional WHERE, and it
			' is validated before the command is created.
			strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataTableLikeSort = New clsDtBatchLocation
					daAdapter.Fill(GetDataTableLikeSort)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the rows for one ID as a table. Unlike GetDataRow, no match gives an empty table
	''' rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldBatchLocationID As Long) As clsDtBatchLocation
		Try
			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation] " _
			 & "WHERE [fldBatchLocationID] = @fldBatchLocationID"

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30

				cmSelect.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataTable = New clsDtBatchLocation
					daAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Filters by ID and applies the validated sort. The WHERE literal ends in a space so that
	''' "ORDER BY" does not run into the parameter name.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldBatchLocationID As Long) As clsDtBatchLocation
		Try
			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation] " _
			 & "WHERE [fldBatchLocationID] = @fldBatchLocationID " _
			 & "ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30

				cmSelect.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataTableSort = New clsDtBatchLocation
					daAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	#End Region

	#Region " Public GetDataSet Methods "

	''' <summary>
	''' Runs the same query as the unfiltered GetDataTable but returns the typed data set that holds
	''' the filled table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDsBatchLocation
		Try
			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataSet = New clsDsBatchLocation
					' Rows are loaded into the data set's table named "BatchLocation". If the set
					' had no table of that name, Fill would create a new one rather than use the
					' typed table.
					daAdapter.Fill(GetDataSet, "BatchLocation")
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The data set counterpart of GetDataTableSort; the sort text is validated before the command
	''' is built.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDsBatchLocation
		Try
			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation] " _
			 & "ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataSetSort = New clsDsBatchLocation
					daAdapter.Fill(GetDataSetSort, "BatchLocation")
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The data set counterpart of the parameter overload of GetDataTable, with equality on every
	''' parameter joined by AND.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchLocation
		Try
			Dim lstrWheres As New List(Of String)

			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") Then
					lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
			Next

			If lstrWheres.Count > 0 Then
				strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
			End If

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataSet = New clsDsBatchLocation
					daAdapter.Fill(GetDataSet, "BatchLocation")
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Applies the equality filter from the parameter list, then the validated ORDER BY, and fills
	''' the data set's "BatchLocation" table.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchLocation
		Try
			Dim lstrWheres As New List(Of String)

			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") Then
					lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
			Next

			If lstrWheres.Count > 0 Then
				strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataSetSort = New clsDsBatchLocation
					daAdapter.Fill(GetDataSetSort, "BatchLocation")
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The data set counterpart of GetDataTableLike: String values use LIKE and all other values
	''' use =.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchLocation
		Try
			Dim lstrWheres As New List(Of String)

			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") Then
					If TypeOf spParam.Value Is String Then
						lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
					Else
						lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
			Next

			If lstrWheres.Count > 0 Then
				strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
			End If

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataSetLike = New clsDsBatchLocation
					daAdapter.Fill(GetDataSetLike, "BatchLocation")
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The data set counterpart of GetDataTableLikeSort, with LIKE or = chosen per parameter and
	''' the validated sort appended last.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchLocation
		Try
			Dim lstrWheres As New List(Of String)

			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") Then
					If TypeOf spParam.Value Is String Then
						lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
					Else
						lstrWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
			Next

			If lstrWheres.Count > 0 Then
				strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataSetLikeSort = New clsDsBatchLocation
					daAdapter.Fill(GetDataSetLikeSort, "BatchLocation")
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The ID is bound as a bigint parameter, and no match leaves the set's table empty.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldBatchLocationID As Long) As clsDsBatchLocation
		Try
			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation] " _
			 & "WHERE [fldBatchLocationID] = @fldBatchLocationID"

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30

				cmSelect.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataSet = New clsDsBatchLocation
					daAdapter.Fill(GetDataSet, "BatchLocation")
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Filters by ID and sorts by the validated strOrderBy, filling the data set's "BatchLocation"
	''' table.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldBatchLocationID As Long) As clsDsBatchLocation
		Try
			Dim strSql As String = "" _
			 & "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " _
			 & "FROM [BatchLocation] " _
			 & "WHERE [fldBatchLocationID] = @fldBatchLocationID " _
			 & "ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmSelect As New SqlClient.SqlCommand(strSql, scConnection)
				cmSelect.CommandTimeout = 30

				cmSelect.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

				Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
					GetDataSetSort = New clsDsBatchLocation
					daAdapter.Fill(GetDataSetSort, "BatchLocation")
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
		End Try
	End Function

	#End Region

	''' <summary>
	''' Checks that strOrderBy is a comma-separated list of column references, each optionally
	''' followed by ASC or DESC, and returns the text unchanged. Anything else throws
	''' ArgumentException.
	''' </summary>
	Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
		' A name is either a bracketed identifier holding any characters except "]" or a plain
		' identifier that starts with a letter or underscore.
		Dim strName As String = "(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)"
		' Names may be dotted, as in [BatchLocation].[fldBatchLocationID], with whitespace allowed
		' around each part. The ^ and $ anchors force the whole part to match, so trailing text
		' such as a semicolon or a second statement fails.
		Dim strPattern As String = "^\s*" & strName & "(\." & strName & ")*(\s+(ASC|DESC))?\s*$"

		' Nothing is treated as empty, and splitting an empty string yields one empty part that
		' cannot match, so a missing sort throws rather than leaving "ORDER BY " with nothing
		' after it. Example: "fldBatchLocationDescription desc, [fldBatchLocationID]" splits into
		' two parts, and both match.
		For Each strPart As String In If(strOrderBy, "").Split(","c)
			' IgnoreCase lets asc and desc appear in any letter case.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strPart, strPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
				Throw New ArgumentException("Invalid sort order: " & strOrderBy)
			End If
		Next

		' The original string, not a normalized form, is what goes into the SQL.
		Return strOrderBy
	End Function
End Class
