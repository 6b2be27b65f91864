' Reads rows of the Specie table through a connection and transaction that the caller supplies.
' Results come back either as a filled clsDtSpecie or as a clsDsSpecie whose table is named
' "Specie". Every reader selects the same five columns and differs only in how it builds the WHERE
' and ORDER BY parts: no filter, a single fldSpecieCode match, or one condition per SqlParameter
' whose name, without "@", names a column. The "Like" readers turn string-valued parameters into
' LIKE tests, and the "Sort" readers append the term returned by OrderByTerm. A
' ThreadAbortException passes through unchanged, while any other failure is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsDbSpecie

	''' <summary>
	''' Returns every Specie row that matches all supplied parameters, loaded into a new
	''' clsDtSpecie. The connection and transaction stay owned by the caller; they are attached to
	''' the command but never committed or disposed here.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, _
																			ByVal stTransaction As SqlClient.SqlTransaction, _
																			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
																			As clsDtSpecie

		Try
			Dim strSql As String
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
							 " [fldSpeciesButtonsSet], [fldSpecieActive]," & _
							 " [fldAdditionCode]" & _
							 " FROM [Specie]"

			' Each parameter name doubles as a column name, so "@fldSpecieActive" yields
			' "[fldSpecieActive] = @fldSpecieActive". A name that is not a Specie column makes the
			' query fail when it runs.
			For Each spParam In aspParams
				' This check runs inside the Try, so the exception is caught below and rethrown
				' wrapped, with the method prefix placed in front of this message.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim strips every '@' from both ends to leave the bare column name inside the
				' brackets, while the right side keeps the full name so it binds to the parameter.
				aslWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' With no parameters the WHERE clause is left out and the whole table is returned.
			' With two, such as fldSpecieCode and fldSpecieActive, it reads "[fldSpecieCode] =
			' @fldSpecieCode AND [fldSpecieActive] = @fldSpecieActive".
			If aslWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			' Passing the transaction enlists the command in it, which SqlClient requires while
			' the connection has a pending local transaction. The read therefore also sees changes
			' that transaction has not yet committed.
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' The query gets 30 seconds before SqlClient raises a timeout, which then surfaces
				' through the wrapping handler below.
				cmdTemp.CommandTimeout = 30
				' The caller's own SqlParameter objects are added to this command. A SqlParameter
				' can belong to only one parameter collection at a time, so objects already
				' attached to another command cannot be passed in.
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					' The result is created before Fill so that the adapter writes its rows into
					' this instance. A query with no matches still returns an empty table rather
					' than Nothing.
					GetDataTable = New clsDtSpecie
					daTemp.Fill(GetDataTable)
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			' A thread abort is rethrown as it is, so it is not reported as a data error by the
			' handler below.
			Throw
		Catch ex As Exception
			' Other failures, such as SQL errors, timeouts and the missing-'@' check above, are
			' rethrown with the method and table named in the message and the original kept as
			' InnerException.
			Throw New ApplicationException("clsDbSpecie.GetDataTable: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Applies the same equality filter as the parameter-based GetDataTable and then sorts by the
	''' term OrderByTerm builds from strOrderBy. That call happens inside the Try, so its exceptions
	''' are wrapped as well.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
																					scConnection As SqlClient.SqlConnection, _
																					ByVal stTransaction As SqlClient.SqlTransaction, _
																					ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
																					As clsDtSpecie

		Try
			Dim strSql As String
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
							 " [fldSpeciesButtonsSet], [fldSpecieActive]," & _
							 " [fldAdditionCode]" & _
							 " FROM [Specie]"

			' The parameters are validated and turned into conditions exactly as in the unsorted
			' reader, so both accept the same argument lists.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aslWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aslWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			' ORDER BY has to follow the WHERE clause.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The same transaction enlistment, timeout and parameter-ownership rules apply as in
			' the unsorted reader.
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataTableSort = New clsDtSpecie
					daTemp.Fill(GetDataTableSort)
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataTable: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, _
																					 ByVal stTransaction As SqlClient.SqlTransaction, _
																					 ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
																					 As clsDtSpecie

		Try
			Dim strSql As String
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
							 " [fldSpeciesButtonsSet], [fldSpecieActive]," & _
							 " [fldAdditionCode]" & _
							 " FROM [Specie]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The test looks at the parameter's current Value, not its SqlDbType. A value of
				' Nothing or DBNull is not a String, so it takes the = form, and so do numbers and
				' Booleans.
				If TypeOf (spParam.Value) Is String Then
					aslWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values such as a code or the active flag keep exact matching even
					' when mixed with LIKE conditions.
					aslWhere.Add("[" & _
											 spParam.ParameterName.Trim(New Char() {"@"c}) & _
											 "] = " & _
											 spParam.ParameterName)
				End If
			Next

			If aslWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataTableLike = New clsDtSpecie
					daTemp.Fill(GetDataTableLike)
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataTable: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataTableLike with the sorting of GetDataTableSort. The
	''' sort term is added only after the whole WHERE clause has been joined.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
																							scConnection As SqlClient.SqlConnection, _
																							ByVal stTransaction As SqlClient.SqlTransaction, _
																							ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
																							As clsDtSpecie

		Try
			Dim strSql As String
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
							 " [fldSpeciesButtonsSet], [fldSpecieActive]," & _
							 " [fldAdditionCode]" & _
							 " FROM [Specie]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The choice between LIKE and = is made per parameter, so one call can mix pattern
				' tests and exact tests.
				If TypeOf (spParam.Value) Is String Then
					aslWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aslWhere.Add("[" & _
											 spParam.ParameterName.Trim(New Char() {"@"c}) & _
											 "] = " & _
											 spParam.ParameterName)
				End If
			Next

			If aslWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			' ORDER BY is always appended here, so OrderByTerm must return a usable term even when
			' no filter was built.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataTableLikeSort = New clsDtSpecie
					daTemp.Fill(GetDataTableLikeSort)
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataTable: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Fetches the rows whose fldSpecieCode equals the given code. A code with no match returns an
	''' empty clsDtSpecie, not an error.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
																			ByVal stTransaction As SqlClient.SqlTransaction, _
																			ByVal shtfldSpecieCode As Int16) As clsDtSpecie

		' There is only one fixed named parameter, so the whole statement can be a constant and
		' needs no '@' checks.
		Const strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
			" [fldSpeciesButtonsSet], [fldSpecieActive]," & _
			" [fldAdditionCode]" & _
			" FROM [Specie]" & _
			" WHERE [fldSpecieCode] = @fldSpecieCode"

		Try

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Int16 argument as SmallInt, so the
				' parameter type follows the declared VB type of the code.
				cmdTemp.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataTable = New clsDtSpecie
					daTemp.Fill(GetDataTable)
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataTable: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Looks up a single code, with the matching rows sorted by the term OrderByTerm returns.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
																					 ByVal scConnection As SqlClient.SqlConnection, _
																					 ByVal stTransaction As SqlClient.SqlTransaction, _
																					 ByVal shtfldSpecieCode As Int16) As clsDtSpecie

		' Here the SQL, including the OrderByTerm call, is built before the Try. An exception from
		' OrderByTerm therefore reaches the caller unwrapped, unlike in the parameter-based sorted
		' readers.
		Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
			" [fldSpeciesButtonsSet], [fldSpecieActive]," & _
			" [fldAdditionCode]" & _
			" FROM [Specie]" & _
			" WHERE [fldSpecieCode] = @fldSpecieCode ORDER BY " & OrderByTerm(strOrderBy)

		Try

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataTableSort = New clsDtSpecie
					daTemp.Fill(GetDataTableSort)
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataTable: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function


	''' <summary>
	''' Loads the whole Specie table, unfiltered and unsorted, into a new clsDsSpecie.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, _
																		ByVal stTransaction As SqlClient.SqlTransaction) As clsDsSpecie

		Const strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
			" [fldSpeciesButtonsSet], [fldSpecieActive]," & _
			" [fldAdditionCode]" & _
			" FROM [Specie]"

		Try
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataSet = New clsDsSpecie
					' Filling with the name "Specie" puts the rows into the data set's table of
					' that name, so callers read them from that table rather than from the data
					' set's first table by position.
					daTemp.Fill(GetDataSet, "Specie")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataSet: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Loads the whole table sorted by OrderByTerm's result. As in the sorted single-code lookup,
	''' the statement is built outside the Try.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
																				scConnection As SqlClient.SqlConnection, _
																				ByVal stTransaction As SqlClient.SqlTransaction) As clsDsSpecie

		Dim strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
			" [fldSpeciesButtonsSet], [fldSpecieActive]," & _
			" [fldAdditionCode]" & _
			" FROM [Specie]" & _
			" ORDER BY " & OrderByTerm(strOrderBy)

		Try
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataSetSort = New clsDsSpecie
					' As in GetDataSet, the rows land in the data set's "Specie" table.
					daTemp.Fill(GetDataSetSort, "Specie")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataSet: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' This is the data set counterpart of the parameter-based GetDataTable. It uses the same
	''' equality WHERE clause and the same leading-'@' rule, and it loads the rows into the data
	''' set's "Specie" table.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, _
																		ByVal stTransaction As SqlClient.SqlTransaction, _
																		ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
																		As clsDsSpecie

		Try
			Dim strSql As String
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
							 " [fldSpeciesButtonsSet], [fldSpecieActive]," & _
							 " [fldAdditionCode]" & _
							 " FROM [Specie]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each condition pairs a bracketed column with its parameter name, so
				' "@fldAdditionCode" becomes "[fldAdditionCode] = @fldAdditionCode".
				aslWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aslWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				' The caller's parameter objects become part of this command's collection, so they
				' must not already belong to another command.
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataSet = New clsDsSpecie
					daTemp.Fill(GetDataSet, "Specie")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataSet: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Returns the equality-filtered rows of GetDataSet in the order given by OrderByTerm's result,
	''' inside a clsDsSpecie.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
																				scConnection As SqlClient.SqlConnection, _
																				ByVal stTransaction As SqlClient.SqlTransaction, _
																				ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
																				As clsDsSpecie

		Try
			Dim strSql As String
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
							 " [fldSpeciesButtonsSet], [fldSpecieActive]," & _
							 " [fldAdditionCode]" & _
							 " FROM [Specie]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aslWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aslWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			' This comes after the optional WHERE, and OrderByTerm is called inside the Try, so
			' its failures are wrapped like the query's own.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataSetSort = New clsDsSpecie
					daTemp.Fill(GetDataSetSort, "Specie")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataSet: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' This is the data set counterpart of GetDataTableLike. String values use LIKE with the
	''' caller's wildcards, and every other value uses exact equality.
	''' </summary>
	Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, _
																				ByVal stTransaction As SqlClient.SqlTransaction, _
																				ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
																				As clsDsSpecie

		Try
			Dim strSql As String
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
							 " [fldSpeciesButtonsSet], [fldSpecieActive]," & _
							 " [fldAdditionCode]" & _
							 " FROM [Specie]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The type is checked at call time on each Value, so the same column can be
				' matched by pattern in one call and exactly in another.
				If TypeOf (spParam.Value) Is String Then
					aslWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aslWhere.Add("[" & _
											 spParam.ParameterName.Trim(New Char() {"@"c}) & _
											 "] = " & _
											 spParam.ParameterName)
				End If
			Next

			If aslWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataSetLike = New clsDsSpecie
					daTemp.Fill(GetDataSetLike, "Specie")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataSet: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Returns the LIKE-filtered rows of GetDataSetLike sorted by OrderByTerm's result. An empty
	''' parameter list gives the whole table, still sorted.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
																						scConnection As SqlClient.SqlConnection, _
																						ByVal stTransaction As SqlClient.SqlTransaction, _
																						ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
																						As clsDsSpecie

		Try
			Dim strSql As String
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
							 " [fldSpeciesButtonsSet], [fldSpecieActive]," & _
							 " [fldAdditionCode]" & _
							 " FROM [Specie]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					aslWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aslWhere.Add("[" & _
											 spParam.ParameterName.Trim(New Char() {"@"c}) & _
											 "] = " & _
											 spParam.ParameterName)
				End If
			Next

			If aslWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			' This is appended whether or not a WHERE clause was built, so a sort term is always
			' required.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataSetLikeSort = New clsDsSpecie
					daTemp.Fill(GetDataSetLikeSort, "Specie")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataSet: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Loads the rows for one fldSpecieCode into the data set's "Specie" table. A code with no
	''' match leaves that table empty.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
																		ByVal stTransaction As SqlClient.SqlTransaction, _
																		ByVal shtfldSpecieCode As Int16) As clsDsSpecie

		Const strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
			" [fldSpeciesButtonsSet], [fldSpecieActive]," & _
			" [fldAdditionCode]" & _
			" FROM [Specie]" & _
			" WHERE [fldSpecieCode] = @fldSpecieCode"

		Try

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				' The Int16 argument is sent as a SmallInt parameter, matching the single
				' placeholder in the constant query.
				cmdTemp.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetDataSet = New clsDsSpecie
					daTemp.Fill(GetDataSet, "Specie")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetDataSet: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Runs the same query as the single-code GetDataSet and returns the same shape, so callers
	''' receive a data set rather than a row. The number of rows loaded depends on the stored data:
	''' no match gives an empty "Specie" table.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
																	 ByVal stTransaction As SqlClient.SqlTransaction, _
																	 ByVal shtfldSpecieCode As Int16) As clsDsSpecie

		Const strSql As String = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
			" [fldSpeciesButtonsSet], [fldSpecieActive]," & _
			" [fldAdditionCode]" & _
			" FROM [Specie]" & _
			" WHERE [fldSpecieCode] = @fldSpecieCode"

		Try

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetRecord = New clsDsSpecie
					' If rows are found they go into the data set's "Specie" table, and callers
					' must check that table's row count before reading a row.
					daTemp.Fill(GetRecord, "Specie")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetRecord: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

	''' <summary>
	''' Applies the equality filter of the parameter-based GetDataSet and returns a clsDsSpecie.
	''' With no parameters it loads every row, so the name does not limit the result to one record.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
																		ByVal stTransaction As SqlClient.SqlTransaction, _
																		ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
																		As clsDsSpecie

		Try
			Dim strSql As String
			Dim aslWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldSpecieCode], [fldSpecieDescription]," & _
							 " [fldSpeciesButtonsSet], [fldSpecieActive]," & _
							 " [fldAdditionCode]" & _
							 " FROM [Specie]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Several parameters narrow the match together through AND. For example, a code
				' plus the active flag loads only that code's row, and only when it is active.
				aslWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If aslWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslWhere.ToArray, " AND ")
			End If

			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					GetRecord = New clsDsSpecie
					' Zero, one or more matching rows are all loaded; nothing here enforces a
					' single result.
					daTemp.Fill(GetRecord, "Specie")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSpecie.GetRecord: " & _
																			"Error retrieving data from table ""Specie"": " & _
																			ex.Message, _
																			ex)

		End Try

	End Function

End Class
