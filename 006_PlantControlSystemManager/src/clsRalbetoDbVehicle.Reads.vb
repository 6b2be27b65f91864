Option Strict On
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbVehicle

#Region "Methods: Public Shared"
	' This section contains the getter code that retrieves the data and also
	' does the instantiating of the DS, DT, and DR references.
	' Most of the code needed for the Select function should be in this region.

	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Returns a typed DataRow in the Vehicle table by unique index.</summary>
	Friend Shared Function GetDataRow(ByVal intVehicleID As Integer) As clsRalbetoDrVehicle
		' Stays Nothing when no row has the given VehicleID, so callers must check for Nothing.
		Dim drVehicle As clsRalbetoDrVehicle = Nothing
		Try

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle] " & _
			  "WHERE [VehicleID] = @VehicleID"

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				' Because the connection is already open, Fill leaves it open, and the Using block
				' closes it.
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					' The timeout is 15 seconds. A query running longer raises a SqlException,
					' which is wrapped below.
					cmRalbeto.CommandTimeout = 15
					' The ID is sent as a parameter and never concatenated into the SQL text.
					cmRalbeto.Parameters.AddWithValue("@VehicleID", intVehicleID)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)
						Using dtRalbeto As New clsRalbetoDtVehicle
							daRalbeto.Fill(dtRalbeto)
							' Only the first row is taken. The cast relies on clsRalbetoDtVehicle
							' producing rows of type clsRalbetoDrVehicle; otherwise it throws
							' InvalidCastException, which is wrapped below.
							If (dtRalbeto.Rows.Count > 0) Then

								' Populate Row of Data
								drVehicle = CType(dtRalbeto.Rows(0), clsRalbetoDrVehicle)

							End If
						End Using
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			' ThreadAbortException is caught first so it passes through unwrapped. This Catch must
			' stay ahead of Catch ex As Exception, which would otherwise take it.
			Throw

		Catch ex As Exception
			' Every other failure, including connection, timeout, SQL and cast errors, reaches the
			' caller as ApplicationException with the original exception as InnerException.
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataRow: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		' Reached only when the Try completed, because both Catch blocks throw.
		Return drVehicle
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Returns a typed DataTable of the Vehicle table.</summary>
	Friend Shared Function GetDataTable() As clsRalbetoDtVehicle
		' Assigned only inside the Try, so the Return is reached only after Fill succeeded. A
		' table with no rows returns an empty table, never Nothing.
		Dim DT As clsRalbetoDtVehicle
		Try

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DT = New clsRalbetoDtVehicle
						daRalbeto.Fill(DT)

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DT
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Returns a typed DataTable of the Vehicle table.</summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtVehicle
		Dim DT As clsRalbetoDtVehicle
		Try

			' OrderByClause runs while the string is built, so an invalid strOrderBy throws before
			' the connection is opened. Only known columns and ASC or DESC enter the SQL text.
			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle] " & _
			     "ORDER BY " & OrderByClause(strOrderBy)

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DT = New clsRalbetoDtVehicle
						daRalbeto.Fill(DT)

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DT
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Select table data with equal parameters</summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) _
	 As clsRalbetoDtVehicle
		Dim DT As clsRalbetoDtVehicle
		Try
			' Holds one "[Column] = @Column" condition per parameter, later joined with AND. A
			' Nothing element in aspParams throws NullReferenceException in the loop, before any
			' connection is opened.
			Dim aspDynamicParams As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			' Loop through each parameter and build the WHERE clause
			' Make sure user is passing in proper values
			For Each aspParam As SqlParameter In aspParams
				' Make sure parameter has leading "@" in name
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					' Checked first because ParameterColumn drops the first character on the
					' assumption that it is "@".
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Add condition to the list to be processed via Join method below
				aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] = " & aspParam.ParameterName)
			Next

			' Only add a WHERE statement if paramters were provided
			If (aspDynamicParams.Count > 0) Then
				' With no parameters, the query returns every row. @CarPlate and @VehicleInactive
				' give " WHERE [CarPlate] = @CarPlate AND [VehicleInactive] = @VehicleInactive".
				' The same parameter name given twice repeats the condition and declares the
				' variable twice, which SQL Server rejects.
				strSQL &= " WHERE " & Join(aspDynamicParams.ToArray, " AND ")
			End If

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					' The caller's SqlParameter objects are added as they are. A SqlParameter can
					' belong to only one SqlParameterCollection, so each call needs new parameter
					' objects. Passing ones already used by an earlier call throws
					' ArgumentException, which is wrapped below.
					cmRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DT = New clsRalbetoDtVehicle
						daRalbeto.Fill(DT)

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DT
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Select table data with equal parameters and sorted order</summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
	 As clsRalbetoDtVehicle
		Dim DT As clsRalbetoDtVehicle
		Try
			Dim aspDynamicParams As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			' Loop through each parameter and build the WHERE clause
			' Make sure user is passing in proper values
			For Each aspParam As SqlParameter In aspParams
				' Make sure parameter has leading "@" in name
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Add condition to the list to be processed via Join method below
				aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] = " & aspParam.ParameterName)
			Next

			' Only add a WHERE statement if paramters were provided
			If (aspDynamicParams.Count > 0) Then
				strSQL &= " WHERE " & Join(aspDynamicParams.ToArray, " AND ")
			End If
			' ORDER BY is appended after the WHERE conditions, so it must stay the last step in
			' building the string.
			strSQL &= " ORDER BY " & OrderByClause(strOrderBy)

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					' The same rule as in GetDataTable applies: each call needs SqlParameter
					' objects that belong to no other command.
					cmRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DT = New clsRalbetoDtVehicle
						daRalbeto.Fill(DT)

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DT
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Select table data using LIKE operator for string parameters and 
	'''  equal operator for non-string parameters.</summary>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) _
	 As clsRalbetoDtVehicle
		Dim DT As clsRalbetoDtVehicle
		Try
			Dim aspDynamicParams As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			' Loop through each parameter and build the WHERE clause
			' Make sure user is passing in proper values
			For Each aspParam As SqlParameter In aspParams
				' Make sure parameter has leading "@" in name
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' The test looks at the value's type, not at SqlDbType. String values use LIKE, so
				' % and _ in them act as wildcards, and a value without wildcards matches only the
				' whole column value. DBNull.Value and all other types use =, and "= NULL" matches
				' no row while ANSI_NULLS is on.
				If (TypeOf aspParam.Value Is String) Then
					' Use LIKE for string parameters
					aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] LIKE " & aspParam.ParameterName)
				Else
					' Use equal for non-string parameters
					aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] = " & aspParam.ParameterName)
				End If
			Next

			' Only add a WHERE statement if paramters were provided
			If (aspDynamicParams.Count > 0) Then
				strSQL &= " WHERE " & Join(aspDynamicParams.ToArray, " AND ")
			End If

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					cmRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DT = New clsRalbetoDtVehicle
						daRalbeto.Fill(DT)

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DT
	End Function

	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Select table data using LIKE operator for string parameters and 
	'''  equal operator for non-string parameters, sorting the resulting table by strOrderBy</summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
	 As clsRalbetoDtVehicle
		Dim DT As clsRalbetoDtVehicle
		Try
			Dim aspDynamicParams As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			' Loop through each parameter and build the WHERE clause
			' Make sure user is passing in proper values
			For Each aspParam As SqlParameter In aspParams
				' Make sure parameter has leading "@" in name
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Strings use LIKE and all other values use =, the same rule as in
				' GetDataTableLike.
				If (TypeOf aspParam.Value Is String) Then
					' Use LIKE for string parameters
					aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] LIKE " & aspParam.ParameterName)
				Else
					' Use equal for non-string parameters
					aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] = " & aspParam.ParameterName)
				End If
			Next

			' Only add a WHERE statement if paramters were provided
			If (aspDynamicParams.Count > 0) Then
				strSQL &= " WHERE " & Join(aspDynamicParams.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByClause(strOrderBy)

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					cmRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DT = New clsRalbetoDtVehicle
						daRalbeto.Fill(DT)

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DT
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Returns a typed DataTable of the Vehicle table.</summary>
	Friend Shared Function GetDataTable(ByVal intVehicleID As Integer) _
	 As clsRalbetoDtVehicle
		' Unlike GetDataRow, a missing VehicleID gives an empty table rather than Nothing.
		Dim DT As clsRalbetoDtVehicle
		Try

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle] " & _
			  "WHERE [VehicleID] = @VehicleID"

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					cmRalbeto.Parameters.AddWithValue("@VehicleID", intVehicleID)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DT = New clsRalbetoDtVehicle
						daRalbeto.Fill(DT)

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DT
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Returns a typed DataTable of the Vehicle table.</summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	 ByVal intVehicleID As Integer) _
	 As clsRalbetoDtVehicle
		Dim DT As clsRalbetoDtVehicle
		Try

			' The sort applies only to rows with this VehicleID.
			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle] " & _
			  "WHERE [VehicleID] = @VehicleID" & _
			     " ORDER BY " & OrderByClause(strOrderBy)

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					cmRalbeto.Parameters.AddWithValue("@VehicleID", intVehicleID)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DT = New clsRalbetoDtVehicle
						daRalbeto.Fill(DT)

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DT
	End Function

	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Returns a typed DataSet of the Vehicle table.</summary>
	Friend Shared Function GetDataSet() As clsRalbetoDsVehicle
		Dim DS As clsRalbetoDsVehicle
		Try

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DS = New clsRalbetoDsVehicle
						' Rows go into the data set's table named "Vehicle". Fill creates a plain
						' table with that name if none exists, so the name must match the data
						' set's own table for rows to land there.
						daRalbeto.Fill(DS, "Vehicle")

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DS
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Returns a typed DataSet of the Vehicle table.</summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) _
	 As clsRalbetoDsVehicle
		Dim DS As clsRalbetoDsVehicle
		Try

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle] " & _
			     "ORDER BY " & OrderByClause(strOrderBy)

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DS = New clsRalbetoDsVehicle
						daRalbeto.Fill(DS, "Vehicle")

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DS
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Select data with equal parameters</summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) _
	 As clsRalbetoDsVehicle
		' Builds the WHERE clause the same way as GetDataTable with parameters, returning every
		' row when none are given.
		Dim DS As clsRalbetoDsVehicle
		Try
			Dim aspDynamicParams As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			' Loop through each parameter and build the WHERE clause
			' Make sure user is passing in proper values
			For Each aspParam As SqlParameter In aspParams
				' Make sure parameter has leading "@" in name
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Add condition to the list to be processed via Join method below
				aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] = " & aspParam.ParameterName)
			Next

			' Only add a WHERE statement if paramters were provided
			If (aspDynamicParams.Count > 0) Then
				strSQL &= " WHERE " & Join(aspDynamicParams.ToArray, " AND ")
			End If

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					cmRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DS = New clsRalbetoDsVehicle
						daRalbeto.Fill(DS, "Vehicle")

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DS
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Select data with equal parameters and sorted order</summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
	 As clsRalbetoDsVehicle
		Dim DS As clsRalbetoDsVehicle
		Try
			Dim aspDynamicParams As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			' Loop through each parameter and build the WHERE clause
			' Make sure user is passing in proper values
			For Each aspParam As SqlParameter In aspParams
				' Make sure parameter has leading "@" in name
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Add condition to the list to be processed via Join method below
				aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] = " & aspParam.ParameterName)
			Next

			' Only add a WHERE statement if paramters were provided
			If (aspDynamicParams.Count > 0) Then
				strSQL &= " WHERE " & Join(aspDynamicParams.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByClause(strOrderBy)

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					cmRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DS = New clsRalbetoDsVehicle
						daRalbeto.Fill(DS, "Vehicle")

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DS
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Select data using LIKE operator for string parameters and 
	'''  equal operator for non-string parameters</summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) _
	 As clsRalbetoDsVehicle
		Dim DS As clsRalbetoDsVehicle
		Try
			Dim aspDynamicParams As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			' Loop through each parameter and build the WHERE clause
			' Make sure user is passing in proper values
			For Each aspParam As SqlParameter In aspParams
				' Make sure parameter has leading "@" in name
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Strings use LIKE and all other values use =, the same rule as in
				' GetDataTableLike.
				If (TypeOf aspParam.Value Is String) Then
					' Use LIKE for string parameters
					aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] LIKE " & aspParam.ParameterName)
				Else
					' Use equal for non-string parameters
					aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] = " & aspParam.ParameterName)
				End If
			Next

			' Only add a WHERE statement if paramters were provided
			If (aspDynamicParams.Count > 0) Then
				strSQL &= " WHERE " & Join(aspDynamicParams.ToArray, " AND ")
			End If

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					cmRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DS = New clsRalbetoDsVehicle
						daRalbeto.Fill(DS, "Vehicle")

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DS
	End Function


	'''*****************************************************************************
	'''*****************************************************************************
	''' <summary>Select data using LIKE operator for string parameters and 
	'''  equal operator for non-string parameters, sorting the resulting DataSet by strOrderBy</summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
	 As clsRalbetoDsVehicle
		Dim DS As clsRalbetoDsVehicle
		Try
			Dim aspDynamicParams As New List(Of String)

			Dim strSQL As String = _
			 "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] " & _
			   "FROM [Vehicle]"

			' Loop through each parameter and build the WHERE clause
			' Make sure user is passing in proper values
			For Each aspParam As SqlParameter In aspParams
				' Make sure parameter has leading "@" in name
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If (TypeOf aspParam.Value Is String) Then
					' Use LIKE for string parameters
					aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] LIKE " & aspParam.ParameterName)
				Else
					' Use equal for non-string parameters
					aspDynamicParams.Add("[" & ParameterColumn(aspParam) & "] = " & aspParam.ParameterName)
				End If
			Next

			' Only add a WHERE statement if paramters were provided
			If (aspDynamicParams.Count > 0) Then
				strSQL &= " WHERE " & Join(aspDynamicParams.ToArray, " AND ")
			End If
			' The sort is appended after the WHERE conditions. An invalid strOrderBy throws here,
			' before the connection is opened.
			strSQL &= " ORDER BY " & OrderByClause(strOrderBy)

			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmRalbeto As New SqlCommand(strSQL, cnRalbeto)
					cmRalbeto.CommandTimeout = 15
					cmRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlDataAdapter(cmRalbeto)

						' Populate Table
						DS = New clsRalbetoDsVehicle
						daRalbeto.Fill(DS, "Vehicle")

					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch eThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException( _
			 "clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & _
			 ex.Message, ex)
		End Try
		Return DS
	End Function


	''' <summary>
	''' Every column name that reaches SQL text in this class comes from this list, in this casing.
	''' </summary>
	Private Shared ReadOnly astrVehicleColumns() As String = _
	 {"VehicleID", "CarPlate", "VehicleModel", "VehicleNote", "VehicleInactive", "VehicleCapacity", "Modified"}

	''' <summary>Returns the Vehicle column named by strName, with or without brackets.</summary>
	Private Shared Function ColumnName(ByVal strName As String) As String
		' Surrounding whitespace and one pair of brackets are removed before the lookup, so "
		' [carplate] " returns "CarPlate". "[]" becomes empty and is rejected.
		Dim strColumn As String = strName.Trim()
		If (strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]")) Then
			strColumn = strColumn.Substring(1, strColumn.Length - 2)
		End If
		For Each strKnown As String In astrVehicleColumns
			If (String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase)) Then Return strKnown
		Next
		' Any name not in the list stops the query before a connection is opened. The message
		' keeps the name as it was given.
		Throw New System.ApplicationException("Unknown column in table ""Vehicle"": " & strName)
	End Function

	''' <summary>Returns the Vehicle column named by a parameter of the form "@Column".</summary>
	Private Shared Function ParameterColumn(ByVal aspParam As SqlParameter) As String
		' Substring(1) drops the leading "@" that every caller checks for first. A name of just
		' "@" leaves an empty string, which ColumnName rejects as an unknown column.
		Dim strColumn As String = ColumnName(aspParam.ParameterName.Substring(1))
		' The round trip checks that the parameter name is exactly "@" plus a known column,
		' ignoring case, because that name is pasted verbatim into the SQL as the placeholder.
		' "@carplate" passes and yields "CarPlate", while "@[CarPlate]" or "@ CarPlate" resolve to
		' a column but are rejected here.
		If (Not String.Equals("@" & strColumn, aspParam.ParameterName, StringComparison.OrdinalIgnoreCase)) Then
			Throw New System.ApplicationException("Unknown column in table ""Vehicle"": " & aspParam.ParameterName)
		End If
		Return strColumn
	End Function

	''' <summary>Builds an ORDER BY list of Vehicle columns, each optionally followed by ASC or DESC.</summary>
	Private Shared Function OrderByClause(ByVal strOrderBy As String) As String
		Dim lstTerms As New List(Of String)
		' Terms are separated by commas only. An empty or blank strOrderBy, or a trailing comma,
		' produces an empty term that ColumnName rejects, so at least one column is required. A
		' strOrderBy of Nothing throws NullReferenceException, which the calling method wraps.
		For Each strTerm As String In strOrderBy.Split(","c)
			Dim strColumn As String = strTerm.Trim()
			Dim strDirection As String = ""
			' Only the last word of a term can be a direction. "Modified desc" becomes "[Modified]
			' DESC", while "Modified ASC DESC" leaves "Modified ASC" as the column and is
			' rejected.
			Dim intSpace As Integer = strColumn.LastIndexOfAny(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf})
			' After Trim, a term with no whitespace is taken whole as a column, so "DESC" on its
			' own is rejected as an unknown column.
			If (intSpace > 0) Then
				Dim strWord As String = strColumn.Substring(intSpace + 1).ToUpperInvariant()
				' Any other last word stays part of the column name and fails the lookup, as with
				' "CarPlate up".
				If (strWord = "ASC" OrElse strWord = "DESC") Then
					strDirection = " " & strWord
					strColumn = strColumn.Substring(0, intSpace)
				End If
			End If
			lstTerms.Add("[" & ColumnName(strColumn) & "]" & strDirection)
		Next
		' "carplate desc, Modified" yields "[CarPlate] DESC, [Modified]".
		Return String.Join(", ", lstTerms.ToArray())
	End Function

#End Region

End Class
