Partial Friend NotInheritable Class clsDbSalesShift

#Region " SELECT Statements "

#Region "		GetDataRow "

	' returns a single clsDrSalesShift based on a WHERE clause
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSalesShift

		' Stays Nothing when no row matches, so callers must check for Nothing before using the
		' result.
		Dim drReturn As clsDrSalesShift = Nothing

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift]"

			' Each parameter name is also the column name. The leading "@" is trimmed off and the
			' rest is bracketed, so "@fldSalesShiftClosed" becomes "[fldSalesShiftClosed] =
			' @fldSalesShiftClosed". Parameter names must therefore match column names exactly.
			Dim aslParamList As New List(Of String)
			Dim objParam As SqlClient.SqlParameter
			' parse through the parameters, validate them,
			' and ready them for the WHERE clause
			For Each objParam In aspParams

				' if the parameter name format is invalid, then throw an error
				If Not objParam.ParameterName.StartsWith("@") Then
					' This throw is inside the Try, so the general Catch below wraps it in a
					' second ApplicationException. The caller sees this message as the inner
					' exception.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				' add the parameter to the where clause
				' assume that the comparison will be
				' for equality.  If special comparisons
				' are needed, then manually create the 
				' Select statement.
				aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)

			Next

			' add the WHERE clause
			If aslParamList.Count > 0 Then
				' Conditions are joined with AND, so two parameters give "WHERE [a] = @a AND [b] =
				' @b". A call with no parameters leaves out the WHERE clause and reads the whole
				' table.
				strSql &= " WHERE " & Join(aslParamList.ToArray, " AND ")
			End If

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					' A SqlParameter can belong to only one SqlParameterCollection at a time, and
					' disposing the command does not release it. Callers must pass new parameter
					' objects on each call rather than reuse ones from an earlier query.
					cmdSelect.Parameters.AddRange(aspParams)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						Using dtSalesShift As New clsDtSalesShift
							daSalesShift.Fill(dtSalesShift)

							' if the row exists, then populate the structure
							If dtSalesShift.Rows.Count > 0 Then
								' Only the first matching row is returned. There is no ORDER BY,
								' so when several rows match, the server decides which one comes
								' first.
								drReturn = DirectCast(dtSalesShift.Rows(0), clsDrSalesShift)
							End If
						End Using
					End Using

				End Using

				' End Using also closes the connection, including when an exception skips this
				' line.
				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			' Caught separately so a thread abort passes up unchanged instead of being wrapped as
			' an ApplicationException by the next Catch.
			Throw
		Catch ex As Exception
			' Every other failure reaches the caller as an ApplicationException whose
			' InnerException holds the original. This covers connection, SQL and cast errors, and
			' a Nothing parameter array.
			Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function

	' returns a single clsDrSalesShift based on a WHERE clause
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSalesShift

		' Same contract as GetDataRow above, except that string values are matched with LIKE.
		' Returns Nothing when no row matches.
		Dim drReturn As clsDrSalesShift = Nothing

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift]"

			Dim aslParamList As New List(Of String)
			Dim objParam As SqlClient.SqlParameter
			' parse through the parameters, validate them,
			' and ready them for the WHERE clause
			For Each objParam In aspParams

				' if the parameter name format is invalid, then throw an error
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				' add the parameter to the where clause
				' assume that the comparison will be
				' for equality.  If special comparisons
				' are needed, then manually create the 
				' Select statement.
				If TypeOf objParam.Value Is String Then
					' Only values of type String are compared with LIKE, so the caller supplies
					' any wildcards. For example, "PC%" on @fldSalesShiftComputerName matches
					' every computer name starting with PC. Dates, numbers, booleans and DBNull
					' still compare with =.
					aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
				Else
					aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
				End If

			Next

			' add the WHERE clause
			If aslParamList.Count > 0 Then
				strSql &= " WHERE " & Join(aslParamList.ToArray, " AND ")
			End If

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						Using dtSalesShift As New clsDtSalesShift
							daSalesShift.Fill(dtSalesShift)

							' if the row exists, then populate the structure
							If dtSalesShift.Rows.Count > 0 Then
								drReturn = DirectCast(dtSalesShift.Rows(0), clsDrSalesShift)
							End If
						End Using
					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Failures here carry the GetDataRow prefix in their message, so the inner exception
			' and stack trace tell this method apart from GetDataRow.
			Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Looks up one shift by its key. AddWithValue binds the Long as a bigint parameter. Returns
	''' Nothing when the ID does not exist.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal lngfldSalesShiftID As Long) As clsDrSalesShift

		Dim drReturn As clsDrSalesShift = Nothing

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift] " & _
			 "WHERE [fldSalesShiftID] = @fldSalesShiftID"

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						Using dtSalesShift As New clsDtSalesShift
							daSalesShift.Fill(dtSalesShift)

							' if the row exists, then populate the structure
							If dtSalesShift.Rows.Count > 0 Then
								drReturn = DirectCast(dtSalesShift.Rows(0), clsDrSalesShift)
							End If
						End Using
					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function

#End Region

#Region "		GetDataTable "

	' returns a table which contains all of the records
	Friend Shared Function GetDataTable() As clsDtSalesShift

		' Left unassigned until Fill succeeds. Any failure throws before the Return, so the caller
		' gets either a filled table or an exception, never Nothing. A query with no matches
		' returns an empty table.
		Dim dtReturn As clsDtSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift]"

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)

					' add user parameters
					cmdSelect.CommandTimeout = 30

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dtReturn = New clsDtSalesShift
						daSalesShift.Fill(dtReturn)

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	' returns a table which contains all of the records
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSalesShift

		Dim dtReturn As clsDtSalesShift

		' strOrderBy is appended as SQL text, not as a parameter, so it must be a valid ORDER BY
		' list such as "[fldSalesShiftOpenDate] DESC". An empty value leaves the rows unsorted. A
		' malformed value fails at Fill and comes back as an ApplicationException.
		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift] " & _
			 "ORDER BY " & OrderByTerm(strOrderBy)

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)

					' add user parameters
					cmdSelect.CommandTimeout = 30

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dtReturn = New clsDtSalesShift
						daSalesShift.Fill(dtReturn)

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' All the GetDataTable variants share this message prefix, so the message alone does
			' not show which overload failed.
			Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	' returns a table which contains the records based
	' on the WHERE parameters that are passed in 
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift

		Dim dtReturn As clsDtSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift]"

			Dim aslParamList As New List(Of String)
			Dim objParam As SqlClient.SqlParameter
			' parse through the parameters, validate them,
			' and ready them for the WHERE clause
			For Each objParam In aspParams

				' if the parameter name format is invalid, then throw an error
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				' add the parameter to the where clause
				' assume that the comparison will be
				' for equality.  If special comparisons
				' are needed, then manually create the 
				' Select statement.
				aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)

			Next

			' add the WHERE clause
			If aslParamList.Count > 0 Then
				strSql &= " WHERE " & Join(aslParamList.ToArray, " AND ")
			End If

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					' Same rule as in GetDataRow: the caller's parameter objects are attached to
					' this command and cannot be passed to another query.
					cmdSelect.Parameters.AddRange(aspParams)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dtReturn = New clsDtSalesShift
						daSalesShift.Fill(dtReturn)

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	' returns a table which contains the records based
	' on the WHERE parameters that are passed in 
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift

		Dim dtReturn As clsDtSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift]"

			Dim aslParamList As New List(Of String)
			Dim objParam As SqlClient.SqlParameter
			' parse through the parameters, validate them,
			' and ready them for the WHERE clause
			For Each objParam In aspParams

				' if the parameter name format is invalid, then throw an error
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				' add the parameter to the where clause
				' assume that the comparison will be
				' for equality.  If special comparisons
				' are needed, then manually create the 
				' Select statement.
				aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)

			Next

			' add the WHERE clause
			If aslParamList.Count > 0 Then
				' The WHERE clause must be appended before the ORDER BY below, because SQL does
				' not accept them the other way round.
				strSql &= " WHERE " & Join(aslParamList.ToArray, " AND ")
			End If

			' add the ORDER BY clause to sort the result
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dtReturn = New clsDtSalesShift
						daSalesShift.Fill(dtReturn)

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	' returns a table which contains the records based
	' on the WHERE parameters that are passed in 
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift

		Dim dtReturn As clsDtSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift]"

			Dim aslParamList As New List(Of String)
			Dim objParam As SqlClient.SqlParameter
			' parse through the parameters, validate them,
			' and ready them for the WHERE clause
			For Each objParam In aspParams

				' if the parameter name format is invalid, then throw an error
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				' add the parameter to the where clause
				' assume that the comparison will be
				' for equality.  If special comparisons
				' are needed, then manually create the 
				' Select statement.
				If TypeOf objParam.Value Is String Then
					' Same rule as GetDataRowLike: string values are LIKE patterns, and all other
					' values compare with =.
					aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
				Else
					aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
				End If

			Next

			' add the WHERE clause
			If aslParamList.Count > 0 Then
				strSql &= " WHERE " & Join(aslParamList.ToArray, " AND ")
			End If

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dtReturn = New clsDtSalesShift
						daSalesShift.Fill(dtReturn)

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	' returns a table which contains the records based
	' on the WHERE parameters that are passed in 
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift

		Dim dtReturn As clsDtSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift]"

			Dim aslParamList As New List(Of String)
			Dim objParam As SqlClient.SqlParameter
			' parse through the parameters, validate them,
			' and ready them for the WHERE clause
			For Each objParam In aspParams

				' if the parameter name format is invalid, then throw an error
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				' add the parameter to the where clause
				' assume that the comparison will be
				' for equality.  If special comparisons
				' are needed, then manually create the 
				' Select statement.
				If TypeOf objParam.Value Is String Then
					aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
				Else
					aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
				End If

			Next

			' add the WHERE clause
			If aslParamList.Count > 0 Then
				' As in GetDataTableSort, the WHERE clause must come before the ORDER BY appended
				' next.
				strSql &= " WHERE " & Join(aslParamList.ToArray, " AND ")
			End If

			' add the ORDER BY clause to sort the result
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					' These parameters hold the pattern text, so matching "%" or "_" literally
					' needs LIKE escaping in the value itself.
					cmdSelect.Parameters.AddRange(aspParams)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dtReturn = New clsDtSalesShift
						daSalesShift.Fill(dtReturn)

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns a table rather than a single row, and it is empty when no shift has that ID.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal lngfldSalesShiftID As Long) As clsDtSalesShift

		Dim dtReturn As clsDtSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift] " & _
			 "WHERE [fldSalesShiftID] = @fldSalesShiftID"

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dtReturn = New clsDtSalesShift
						daSalesShift.Fill(dtReturn)

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' In the fixed text the ID filter comes before ORDER BY. strOrderBy follows the same rule as
	''' in GetDataTableSort.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldSalesShiftID As Long) As clsDtSalesShift

		Dim dtReturn As clsDtSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift] " & _
			 "WHERE [fldSalesShiftID] = @fldSalesShiftID " & _
			 "ORDER BY " & OrderByTerm(strOrderBy)

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dtReturn = New clsDtSalesShift
						daSalesShift.Fill(dtReturn)

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

#End Region

#Region "		GetDataSet "

	' returns a set which contains all of the records
	Friend Shared Function GetDataSet() As clsDsSalesShift

		' Like the tables above, the result is either a filled data set or an exception, never
		' Nothing. When there are no rows, the set still holds an empty SalesShift table.
		Dim dsReturn As clsDsSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift]"

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)

					' add user parameters
					cmdSelect.CommandTimeout = 30

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dsReturn = New clsDsSalesShift
						' Rows go into the data set table named "SalesShift". If clsDsSalesShift
						' had no table by that name, Fill would add a new untyped one instead of
						' using a typed table.
						daSalesShift.Fill(dsReturn, "SalesShift")

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function

	' returns a set which contains all of the records
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSalesShift

		Dim dsReturn As clsDsSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift] " & _
			 "ORDER BY " & OrderByTerm(strOrderBy)

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)

					' add user parameters
					cmdSelect.CommandTimeout = 30

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dsReturn = New clsDsSalesShift
						' Same table name as GetDataSet, so sorted and unsorted results land in
						' the same typed table.
						daSalesShift.Fill(dsReturn, "SalesShift")

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function

	' returns a table which contains the records based
	' on the WHERE parameters that are passed in 
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSalesShift

		Dim dsReturn As clsDsSalesShift

		Try

			' build select command
			Dim strSql As String
			' simple select for all fields
			strSql = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], " & _
			 "[fldSalesShiftNote] " & _
			 "FROM [SalesShift]"

			Dim aslParamList As New List(Of String)
			Dim objParam As SqlClient.SqlParameter
			' parse through the parameters, validate them,
			' and ready them for the WHERE clause
			For Each objParam In aspParams

				' if the parameter name format is invalid, then throw an error
				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				' add the parameter to the where clause
				' assume that the comparison will be
				' for equality.  If special comparisons
				' are needed, then manually create the 
				' Select statement.
				aslParamList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)

			Next

			' add the WHERE clause
			If aslParamList.Count > 0 Then
				strSql &= " WHERE " & Join(aslParamList.ToArray, " AND ")
			End If

			' open the database connection
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnPCS.Open()

				' create the command object
				Using cmdSelect As New SqlClient.SqlCommand(strSql, cnPCS)
					' add user parameters
					cmdSelect.CommandTimeout = 30
					' Same rule as the other overloads: each SqlParameter can be added to only one
					' command's collection.
					cmdSelect.Parameters.AddRange(aspParams)

					' create the data adapter
					Using daSalesShift As New SqlClient.SqlDataAdapter(cmdSelect)

						' fill the data table
						dsReturn = New clsDsSalesShift
						daSalesShift.Fill(dsReturn, "SalesShift")

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function

#End Region

#End Region

End Class
