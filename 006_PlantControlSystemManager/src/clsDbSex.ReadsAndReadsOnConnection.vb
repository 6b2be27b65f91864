Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSex

#Region "Methods - Shared - DataSet"

	''' <summary>
	''' Retrieves passed record into a "clsDsSex" object (generic DataSet approach).
	''' </summary>
	''' <param name="strfldSexCode">Value for <c>fldSexCode</c></param>
	''' <returns>Filled clsDsSex object (generic DataSet approach)</returns>
	Friend Shared Function GetDataSet(ByVal strfldSexCode As String) As clsDsSex

		Dim dsDs As clsDsSex

		Try

			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex] " _
						 & "WHERE [fldSexCode] = @fldSexCode"

			' Using SqlConnection connecion scope...
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' This overload opens and closes its own connection; the overloads taking
				' scConnection use the caller's connection instead.
				scConnection.Open()

				' Using SqlCommand cmdCommand scope...
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					' CommandTimeout is in seconds.
					cmdCommand.CommandTimeout = 30
					' A Nothing code leaves the parameter without a value, and SQL Server then
					' rejects the query as missing @fldSexCode; that error arrives wrapped by the
					' handler below.
					cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

					' Using SqlDataAdapter daAdapter scope...
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Instantiate a new DataSet object
						dsDs = New clsDsSex
						' Fill the DataSet.
						daAdapter.Fill(dsDs, "Sex")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so that the general handler below does not turn
			' it into an ApplicationException.
			Throw
		Catch ex As Exception
			' Every other failure, including a failed Open, is wrapped with the method name and
			' table; the original exception is kept as InnerException.
			Throw New ApplicationException("clsDbSex.GetDataSet: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		' Return the filled DataSet object
		Return dsDs

	End Function

	''' <summary>
	''' Retrieves records matching passed criteria into a "clsDsSex" object.
	''' </summary>
	''' <param name="strOrderBy">Sort order uses <c>fldSexCode</c></param>
	''' <param name="strfldSexCode">Value for <c>fldSexCode</c></param>
	''' <returns>Filled clsDsSex object</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldSexCode As String) As clsDsSex

		Dim dsDs As clsDsSex

		Try
			' The sort text is concatenated into the SQL rather than passed as a parameter, so it
			' must pass CheckSexOrderBy before the string below is built.
			CheckSexOrderBy(strOrderBy)

			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex] " _
						 & "WHERE [fldSexCode] = @fldSexCode " _
						 & "ORDER BY " & strOrderBy

			' Using SqlConnection connecion scope...
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Using SqlCommand cmdCommand scope...
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

					' Using SqlDataAdapter daAdapter scope...
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Instantiate a new DataSet object
						dsDs = New clsDsSex
						' Fill the DataSet.
						daAdapter.Fill(dsDs, "Sex")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataSet: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		' Return the filled DataSet object
		Return dsDs

	End Function

	''' <summary>
	''' Retrieves records matching passed criteria into a "clsDsSex" object.
	''' </summary>
	''' <param name="strfldSexCode">Value for <c>fldSexCode</c></param>
	''' <returns>Filled clsDsSex object</returns>
	Friend Shared Function GetRecord(ByVal strfldSexCode As String) As clsDsSex

		' This overload runs the same query as GetDataSet with a single code.
		Dim dsDs As clsDsSex

		Try

			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex] " _
						 & "WHERE [fldSexCode] = @fldSexCode"

			' Using SqlConnection connecion scope...
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Using SqlCommand cmdCommand scope...
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

					' Using SqlDataAdapter daAdapter scope...
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Instantiate a new DataSet object
						dsDs = New clsDsSex
						' Fill the DataSet.
						daAdapter.Fill(dsDs, "Sex")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetRecord: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		' Return the filled DataSet object
		Return dsDs

	End Function

	''' <summary>
	''' Retrieves records matching passed criteria into a "clsDsSex" object.
	''' </summary>
	''' <param name="aspParams">SqlParameters to be used for search</param>
	''' <returns>Filled clsDsSex object</returns>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsDsSex

		Dim dsDs As clsDsSex

		Try
			Dim strWhereCriteria As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			' Begin building SQL command
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Build WHERE clause from passed SqlParameters
			For Each spParam In aspParams
				' The leading '@' is required because the full name is reused as the SQL
				' placeholder after the column.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " _
												   & "Parameter: " & spParam.ParameterName)
				End If
				' Each parameter name, minus its '@', becomes the column name in the WHERE clause,
				' so names must match columns of "Sex". Example: "@fldSexActive" yields
				' "[fldSexActive] = @fldSexActive". Trim removes '@' from both ends of the name.
				astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
								& spParam.ParameterName)
			Next
			' An empty parameter list adds no WHERE clause and returns every row. Several
			' parameters are joined with AND, so a row must match all of them.
			If astrWhere.Count > 0 Then
				strWhereCriteria = Join(astrWhere.ToArray, " AND ")
				strSql &= " WHERE " & strWhereCriteria
			End If
			' Using SqlConnection connecion scope...
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Using SqlCommand cmdCommand scope...
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 30
					' The passed SqlParameter objects stay in this command's collection, and a
					' SqlParameter can belong to only one collection, so the same instances cannot
					' be passed to a second call; build new ones each time.
					cmdCommand.Parameters.AddRange(aspParams)

					' Using SqlDataAdapter daAdapter scope...
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Instantiate a new DataSet object
						dsDs = New clsDsSex
						' Fill the DataSet.
						daAdapter.Fill(dsDs, "Sex")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetRecord: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		' Return the filled DataSet object
		Return dsDs

	End Function

	''' <summary>
	''' Retrieves records matching passed LIKE criteria into a "clsDsSex" object.
	''' </summary>
	''' <param name="aspParams">SqlParameters to be used for LIKE search</param>
	''' <returns>Filled clsDsSex object</returns>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsSex

		Dim dsDs As clsDsSex

		Try
			Dim strWhereCriteria As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			' Begin building SQL command
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Build WHERE clause from passed SqlParameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " _
												   & "Parameter: " & spParam.ParameterName)
				End If
				' String values are compared with LIKE, so callers supply wildcards themselves:
				' "M%" matches codes starting with M, while "M" without wildcards behaves like
				' equality. Values of any other type, including DBNull, use "=".
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
									& spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
									& spParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then
				strWhereCriteria = Join(astrWhere.ToArray, " AND ")
				strSql &= " WHERE " & strWhereCriteria
			End If

			' Using SqlConnection connecion scope...
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Using SqlCommand cmdCommand scope...
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					' Using SqlDataAdapter daAdapter scope...
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Instantiate a new DataSet object
						dsDs = New clsDsSex
						' Fill the DataSet.
						daAdapter.Fill(dsDs, "Sex")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetRecord: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		' Return the filled DataSet object
		Return dsDs

	End Function

#End Region

#Region "Methods - Shared - DataTable (NEW)"

	''' <summary>
	''' Retrieves first table record into a "clsDrSex" object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <returns>Filled clsDrSex object</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrSex

		Dim drDr As clsDrSex = Nothing

		Try

			' The caller owns scConnection. Fill opens it if it is closed and closes it again
			' afterwards; a connection that is already open is left open.
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)

					' Using DataTable dtDt scope...
					Using dtDt As New clsDtSex
						' Fill the DataTable.
						daAdapter.Fill(dtDt)

						' With no rows the result stays Nothing, so callers must check for it.
						' Only the first row is returned, and without ORDER BY SQL does not define
						' which row comes first.
						If dtDt.Rows.Count > 0 Then
							drDr = CType(dtDt.Rows(0), clsDrSex)
						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataRow: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return drDr

	End Function

	''' <summary>
	''' Retrieves records matching passed criteria into a "clsDrSex" object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <param name="aspParams">SqlParameters to be used for search</param>
	''' <returns>Filled clsDrSex object</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
									  ByVal ParamArray aspParams As SqlParameter()) As clsDrSex

		Dim drDr As clsDrSex = Nothing

		Try
			Dim strWhereCriteria As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			' Begin building SQL command
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Build WHERE clause from passed SqlParameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " _
												   & "Parameter: " & spParam.ParameterName)
				End If
				astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
								& spParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then
				strWhereCriteria = Join(astrWhere.ToArray, " AND ")
				strSql &= " WHERE " & strWhereCriteria
			End If

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)

					' Using DataTable dtDt scope...
					Using dtDt As New clsDtSex
						' Fill the DataTable.
						daAdapter.Fill(dtDt)

						' With no matching row the result stays Nothing; with several, only the
						' first is returned, in no defined order.
						If dtDt.Rows.Count > 0 Then
							drDr = CType(dtDt.Rows(0), clsDrSex)
						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataRow: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return drDr

	End Function

	''' <summary>
	''' Retrieves records matching passed LIKE criteria into a "clsDrSex" object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <param name="aspParams">SqlParameters to be used for LIKE search</param>
	''' <returns>Filled clsDrSex object</returns>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
										  ByVal ParamArray aspParams As SqlParameter()) As clsDrSex

		Dim drDr As clsDrSex = Nothing

		Try
			Dim strWhereCriteria As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			' Begin building SQL command
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Build WHERE clause from passed SqlParameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " _
												   & "Parameter: " & spParam.ParameterName)
				End If
				' String values use LIKE with caller-supplied wildcards; all other values,
				' including DBNull, use "=".
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
									& spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
									& spParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then
				strWhereCriteria = Join(astrWhere.ToArray, " AND ")
				strSql &= " WHERE " & strWhereCriteria
			End If

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)

					' Using DataTable dtDt scope...
					Using dtDt As New clsDtSex
						' Fill the DataTable.
						daAdapter.Fill(dtDt)

						' With no matching row the result stays Nothing; with several, only the
						' first is returned, in no defined order.
						If dtDt.Rows.Count > 0 Then
							drDr = CType(dtDt.Rows(0), clsDrSex)
						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataRow: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return drDr

	End Function

	''' <summary>
	''' Retrieves passed record into a "clsDrSex" object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <param name="strfldSexCode">Value for <c>fldSexCode</c></param>
	''' <returns>Filled clsDrSex object</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
									  ByVal strfldSexCode As String) As clsDrSex

		Dim drDr As clsDrSex = Nothing

		Try

			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex] " _
						 & "WHERE [fldSexCode] = @fldSexCode"

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30
				' A Nothing code leaves the parameter without a value and the query fails,
				' arriving wrapped in ApplicationException.
				cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)

					' Using DataTable dtDt scope...
					Using dtDt As New clsDtSex
						' Fill the DataTable.
						daAdapter.Fill(dtDt)

						If dtDt.Rows.Count > 0 Then
							' With no matching row the result stays Nothing, so callers must check
							' for it.
							drDr = CType(dtDt.Rows(0), clsDrSex)
						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataRow: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return drDr

	End Function

	''' <summary>
	''' Retrieves entire table into a "clsDtSex" object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <returns>Filled clsDtSex object</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtSex

		Dim dtDt As clsDtSex

		Try

			' The caller owns scConnection; Fill opens a closed connection and closes it again,
			' and leaves an open one open.
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Instantiate a new DataTable.
					dtDt = New clsDtSex
					' Fill the DataTable.
					daAdapter.Fill(dtDt)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataTable: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		' An empty table, not Nothing, is returned when the query yields no rows.
		Return dtDt

	End Function

	''' <summary>
	''' Retrieves records matching passed criteria into a "clsDtSex" object.
	''' </summary>
	''' <param name="strOrderBy">Sort order uses <c>fldSexCode</c></param>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <returns>Filled clsDtSex object</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
										   ByVal scConnection As SqlConnection) As clsDtSex

		Dim dtDt As clsDtSex

		Try
			' The sort text goes into the SQL as literal text, so it is checked before the string
			' is built.
			CheckSexOrderBy(strOrderBy)

			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex] " _
						 & "ORDER BY " & strOrderBy

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Instantiate a new DataTable.
					dtDt = New clsDtSex
					' Fill the DataTable.
					daAdapter.Fill(dtDt)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataTable: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return dtDt

	End Function

	''' <summary>
	''' Retrieves records matching passed criteria into a "clsDtSex" object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <param name="aspParams">SqlParameters to be used for search</param>
	''' <returns>Filled clsDtSex object</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
										ByVal ParamArray aspParams As SqlParameter()) As clsDtSex

		Dim dtDt As clsDtSex

		Try
			Dim strWhereCriteria As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			' Begin building SQL command
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Build WHERE clause from passed SqlParameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " _
												   & "Parameter: " & spParam.ParameterName)
				End If
				astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
								& spParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then
				strWhereCriteria = Join(astrWhere.ToArray, " AND ")
				strSql &= " WHERE " & strWhereCriteria
			End If

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Instantiate a new DataTable.
					dtDt = New clsDtSex
					' Fill the DataTable.
					daAdapter.Fill(dtDt)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataTable: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		' An empty table, not Nothing, is returned when no rows match.
		Return dtDt

	End Function

	''' <summary>
	''' Retrieves records matching passed criteria into a "clsDtSex" object.
	''' </summary>
	''' <param name="strOrderBy">Sort order uses <c>fldSexCode</c></param>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <param name="aspParams">SqlParameters to be used for search</param>
	''' <returns>Filled clsDtSex object</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
											ByVal scConnection As SqlConnection, _
											ByVal ParamArray aspParams As SqlParameter()) As clsDtSex

		Dim dtDt As clsDtSex

		Try
			Dim strWhereCriteria As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			' The sort text goes into the SQL as literal text, so it is checked before any SQL is
			' built.
			CheckSexOrderBy(strOrderBy)

			' Begin building SQL command
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Build WHERE clause from passed SqlParameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " _
												   & "Parameter: " & spParam.ParameterName)
				End If
				astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
								& spParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then
				strWhereCriteria = Join(astrWhere.ToArray, " AND ")
				strSql &= " WHERE " & strWhereCriteria
			End If
			' ORDER BY must follow the WHERE clause in SQL, so it is appended only after the
			' criteria.
			strSql &= " ORDER BY " & strOrderBy

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Instantiate a new DataTable.
					dtDt = New clsDtSex
					' Fill the DataTable.
					daAdapter.Fill(dtDt)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataTable: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return dtDt

	End Function

	''' <summary>
	''' Retrieves records matching passed criteria into a "clsDtSex" object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <param name="aspParams">SqlParameters to be used for LIKE search</param>
	''' <returns>Filled clsDtSex object</returns>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
											ByVal ParamArray aspParams As SqlParameter()) As clsDtSex

		Dim dtDt As clsDtSex

		Try
			Dim strWhereCriteria As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			' Begin building SQL command
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Build WHERE clause from passed SqlParameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " _
												   & "Parameter: " & spParam.ParameterName)
				End If
				' String values use LIKE with caller-supplied wildcards; all other values,
				' including DBNull, use "=".
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
									& spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
									& spParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then
				strWhereCriteria = Join(astrWhere.ToArray, " AND ")
				strSql &= " WHERE " & strWhereCriteria
			End If

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Instantiate a new DataTable.
					dtDt = New clsDtSex
					' Fill the DataTable.
					daAdapter.Fill(dtDt)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataTable: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return dtDt

	End Function

	''' <summary>
	''' Retrieves records matching passed criteria into a "clsDtSex" object.
	''' </summary>
	''' <param name="strOrderBy">Sort order uses <c>fldSexCode</c></param>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <param name="aspParams">SqlParameters to be used for LIKE search</param>
	''' <returns>Filled clsDtSex object</returns>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
												ByVal scConnection As SqlConnection, _
												ByVal ParamArray aspParams As SqlParameter()) As clsDtSex

		Dim dtDt As clsDtSex

		Try
			Dim strWhereCriteria As String
			Dim spParam As SqlParameter
			Dim astrWhere As New List(Of String)

			' The sort text goes into the SQL as literal text, so it is checked before any SQL is
			' built.
			CheckSexOrderBy(strOrderBy)

			' Begin building SQL command
			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex]"

			' Build WHERE clause from passed SqlParameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " _
												   & "Parameter: " & spParam.ParameterName)
				End If
				' String values use LIKE with caller-supplied wildcards; all other values,
				' including DBNull, use "=".
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
									& spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
									& spParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then
				strWhereCriteria = Join(astrWhere.ToArray, " AND ")
				strSql &= " WHERE " & strWhereCriteria
			End If
			' ORDER BY must follow the WHERE clause in SQL, so it is appended only after the
			' criteria.
			strSql &= " ORDER BY " & strOrderBy

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Instantiate a new DataTable.
					dtDt = New clsDtSex
					' Fill the DataTable.
					daAdapter.Fill(dtDt)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataTable: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return dtDt

	End Function

	''' <summary>
	''' Retrieves passed record into a "clsDtSex" object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <param name="strfldSexCode">Value for <c>fldSexCode</c></param>
	''' <returns>Filled clsDtSex object</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
									  ByVal strfldSexCode As String) As clsDtSex

		Dim dtDt As clsDtSex

		Try

			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex] " _
						 & "WHERE [fldSexCode] = @fldSexCode"

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Instantiate a new DataTable.
					dtDt = New clsDtSex
					' Fill the DataTable.
					daAdapter.Fill(dtDt)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataTable: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return dtDt

	End Function

	''' <summary>
	''' Retrieves passed record into a "clsDtSex" object.
	''' </summary>
	''' <param name="strOrderBy">Sort order uses <c>fldSexCode</c></param>
	''' <param name="scConnection">SqlConnection object to use for retrieval</param>
	''' <param name="strfldSexCode">Value for <c>fldSexCode</c></param>
	''' <returns>Filled clsDtSex object</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
									  ByVal scConnection As SqlConnection, _
									  ByVal strfldSexCode As String) As clsDtSex

		Dim dtDt As clsDtSex

		Try
			' The sort text goes into the SQL as literal text, so it is checked before the string
			' is built.
			CheckSexOrderBy(strOrderBy)

			Dim strSql = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " _
						 & "FROM [Sex] " _
						 & "WHERE [fldSexCode] = @fldSexCode " _
						 & "ORDER BY " & strOrderBy

			' Using SqlCommand cmdCommand scope...
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

				' Using SqlDataAdapter daAdapter scope...
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Instantiate a new DataTable.
					dtDt = New clsDtSex
					' Fill the DataTable.
					daAdapter.Fill(dtDt)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.GetDataTable: " _
										   & "Error retrieving data from table ""Sex"": " _
										   & ex.Message, ex)
		End Try

		Return dtDt

	End Function

#End Region

#Region "Methods - Shared - Helpers"

	''' <summary>
	''' Ensures a sort order names only columns of table "Sex", each optionally ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">Sort order to check</param>
	Private Shared Sub CheckSexOrderBy(ByVal strOrderBy As String)

		' Only the three columns of table "Sex" are accepted, each with or without square brackets
		' and with an optional ASC or DESC, separated by commas. "fldSexCode DESC, [fldSexActive]"
		' passes, while "fldSexCode; DELETE" or any other column name fails.
		Const strColumn As String = "\[?fldSex(Code|Description|Active)\]?(\s+(ASC|DESC))?"

		' The pattern is anchored at both ends, so the whole string must consist of listed items
		' and whitespace. Nothing is checked as an empty string, which fails because at least one
		' column is required. Case is ignored, so "fldsexcode asc" passes.
		If Not Regex.IsMatch(If(strOrderBy, ""), _
							 "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", _
							 RegexOptions.IgnoreCase) Then
			' This runs inside each caller's Try block, so callers receive it wrapped in a second
			' ApplicationException that carries the method prefix.
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If

	End Sub

#End Region

End Class
