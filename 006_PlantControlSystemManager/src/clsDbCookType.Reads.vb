Partial Friend NotInheritable Class clsDbCookType
	
	''' <summary>
	''' Retrieves a single row of CookType data, based on the parameters provided.
	'''	WHERE clauses are auto-generated in this method!
	''' </summary>
	''' <returns>clsDrCookType, or NULL if not found</returns>
	''' <remarks>Each parameter name must match the corresponding column to be searched. 
	''' A LIKE condition will be used for String-type columns.</remarks>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrCookType
		' Returns only the first row the filters match, or Nothing when none match. With no
		' parameters every row qualifies.
		Dim drData As clsDrCookType = Nothing

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Create the WHERE clause, if applicable
			Dim lstWhere As New List(Of String)
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				' This check runs inside the Try, so the generic catch below wraps its
				' ApplicationException in a second ApplicationException. The name without '@'
				' becomes the column name, so it must spell a column of CookType exactly.
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Only a String value picks LIKE. DBNull, Nothing or any other type falls through
				' to "=", and "= NULL" matches no row under the default ANSI_NULLS setting.
				If TypeOf sp.Value Is String Then
					' Trim removes '@' from both ends, so "@fldCookTypeDescription" becomes
					' "fldCookTypeDescription". LIKE uses only the wildcards the caller puts in
					' the value: "A%" matches values starting with A, while "A" behaves like an
					' exact match.
					lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
				Else
					lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
				End If
			Next
			' With an empty parameter list the WHERE clause is left off and the whole table is
			' read.
			If lstWhere.Count > 0 Then
				' Two parameters give, for example, " WHERE [fldCookTypeCode] LIKE
				' @fldCookTypeCode AND [fldCookTypeActive] = @fldCookTypeActive".
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					' The timeout is in seconds. A query still running after 30 seconds fails and
					' is reported through the catch below.
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddRange(aspParams)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						Using dt As New clsDtCookType

							' Fill the DataTable
							adData.Fill(dt)
							' There is no ORDER BY here, so when several rows match, which one
							' comes first is not defined and the others are dropped.
							If dt.Rows.Count > 0 Then
								drData = dt.Rows(0)
							End If
						End Using
					End Using
				End Using

				' The Using block closes the connection anyway. This call runs only on the success
				' path.
				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Rethrown as it is so a thread abort is not hidden inside an ApplicationException.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException. The message only adds the table
			' context.
			Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		' Reached only when no exception occurred. It is still Nothing if no row matched.
		Return drData
	End Function


	''' <summary>
	''' Retrieves a single row of CookType data, based on the code provided.
	''' </summary>
	''' <returns>clsDrCookType, or NULL if not found</returns>
	Friend Shared Function GetDataRow(ByVal strfldCookTypeCode As String) As clsDrCookType
		' Nothing when the code is not found. A Nothing code leaves the parameter without a value,
		' which SqlClient reports as not supplied, and that error comes back wrapped below.
		Dim drData As clsDrCookType = Nothing

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						Using dt As New clsDtCookType

							' Fill the DataTable
							adData.Fill(dt)
							' With the exact "=" on the code, at most the first matching row is
							' returned.
							If dt.Rows.Count > 0 Then
								drData = dt.Rows(0)
							End If
						End Using
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return drData
	End Function


	''' <summary>
	''' Retrieves all CookType data.
	''' </summary>
	''' <returns>clsDtCookType</returns>
	Friend Shared Function GetDataTable() As clsDtCookType
		' Assigned only inside the Try. Every failure throws, so the Return is reached only after
		' Fill succeeded.
		Dim dtData As clsDtCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						dtData = New clsDtCookType

						' Fill the DataTable
						adData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		' Never Nothing. When the table is empty this is an empty clsDtCookType.
		Return dtData
	End Function


	''' <summary>
	''' Retrieves all CookType data.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause (or empty for no sort order)</param>
	''' <returns>clsDtCookType</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtCookType
		' strOrderBy is inserted as raw SQL text and must be a valid ORDER BY list, such as
		' "[fldCookTypeDescription] DESC".
		Dim dtData As clsDtCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] ORDER BY " & OrderByTerm(strOrderBy)

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						dtData = New clsDtCookType

						' Fill the DataTable
						adData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function


	''' <summary>
	''' Retrieves a set of CookType data, based on the parameters provided.
	'''	WHERE clauses are auto-generated in this method!
	''' </summary>
	''' <returns>clsDtCookType</returns>
	''' <remarks>Each parameter name must match the corresponding column to be searched.</remarks>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtCookType
		' Unlike the Like variants, strings are compared with "=" here. Empty parameters return
		' every row.
		Dim dtData As clsDtCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Create the WHERE clause, if applicable
			Dim lstWhere As New List(Of String)
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				' Thrown inside the Try, so the caller receives it wrapped in another
				' ApplicationException.
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Every condition is an exact match, whatever the value's type. A DBNull value
				' matches nothing.
				lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddRange(aspParams)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						dtData = New clsDtCookType

						' Fill the DataTable
						adData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function


	''' <summary>
	''' Retrieves a set of CookType data, based on the parameters provided.
	'''	WHERE clauses are auto-generated in this method!
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause (or empty for no sort order)</param>
	''' <returns>clsDtCookType</returns>
	''' <remarks>Each parameter name must match the corresponding column to be searched.</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtCookType
		Dim dtData As clsDtCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Create the WHERE clause, if applicable
			Dim lstWhere As New List(Of String)
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' ORDER BY must follow the WHERE clause, so it is appended only after the filters are
			' joined.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddRange(aspParams)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						dtData = New clsDtCookType

						' Fill the DataTable
						adData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function


	''' <summary>
	''' Retrieves a set of CookType data, based on the parameters provided.
	'''	WHERE clauses are auto-generated in this method!
	''' </summary>
	''' <returns>clsDtCookType</returns>
	''' <remarks>Each parameter name must match the corresponding column to be searched. 
	''' A LIKE condition will be used for String-type columns.</remarks>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtCookType
		' Same filter rules as GetDataRowLike, but every matching row is returned, in no defined
		' order.
		Dim dtData As clsDtCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Create the WHERE clause, if applicable
			Dim lstWhere As New List(Of String)
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' A String value uses LIKE, anything else uses "=". The caller controls matching
				' through the wildcards in the value.
				If TypeOf sp.Value Is String Then
					lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
				Else
					lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddRange(aspParams)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						dtData = New clsDtCookType

						' Fill the DataTable
						adData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function


	''' <summary>
	''' Retrieves a set of CookType data, based on the parameters provided.
	'''	WHERE clauses are auto-generated in this method!
	''' </summary>
	''' <returns>clsDtCookType</returns>
	''' <remarks>Each parameter name must match the corresponding column to be searched. 
	''' A LIKE condition will be used for String-type columns.</remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtCookType
		' Filters follow the Like rules, and the sort text is appended raw as in GetDataTableSort.
		Dim dtData As clsDtCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Create the WHERE clause, if applicable
			Dim lstWhere As New List(Of String)
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				If TypeOf sp.Value Is String Then
					lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
				Else
					lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' Appended after the WHERE clause as SQL requires.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddRange(aspParams)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						dtData = New clsDtCookType

						' Fill the DataTable
						adData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function

	''' <summary>
	''' Retrieves a single row of CookType data, based on the code provided.
	''' </summary>
	''' <returns>clsDtCookType</returns>
	Friend Shared Function GetDataTable(ByVal strfldCookTypeCode As String) As clsDtCookType
		' Returns a table rather than a row: zero rows when the code is not found, never Nothing.
		Dim dtData As clsDtCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						dtData = New clsDtCookType

						' Fill the DataTable
						adData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function


	''' <summary>
	''' Retrieves a single row of CookType data, based on the code provided.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause (or empty for no sort order)</param>
	''' <returns>clsDtCookType</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldCookTypeCode As String) As clsDtCookType
		' Sorts the rows matching a single code. strOrderBy is placed after the WHERE clause; an
		' empty one leaves the rows unsorted.
		Dim dtData As clsDtCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode ORDER BY " & OrderByTerm(strOrderBy)

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataTable
						dtData = New clsDtCookType

						' Fill the DataTable
						adData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function


	''' <summary>
	''' Retrieves all CookType data.
	''' </summary>
	''' <returns>clsDsCookType</returns>
	Friend Shared Function GetDataSet() As clsDsCookType
		' Fill uses the table name "CookType", so rows go into the DataSet table of that name, or
		' into a new table of that name if the set has none.
		Dim dsData As clsDsCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataSet
						dsData = New clsDsCookType

						' Fill the DataSet
						adData.Fill(dsData, "CookType")
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dsData
	End Function


	''' <summary>
	''' Retrieves all CookType data.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause (or empty for no sort order)</param>
	''' <returns>clsDsCookType</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsCookType
		' The sort text is appended raw. An empty strOrderBy leaves the rows unsorted.
		Dim dsData As clsDsCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] ORDER BY " & OrderByTerm(strOrderBy)

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataSet
						dsData = New clsDsCookType

						' Fill the DataSet
						adData.Fill(dsData, "CookType")
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dsData
	End Function


	''' <summary>
	''' Retrieves a set of CookType data, based on the parameters provided.
	'''	WHERE clauses are auto-generated in this method!
	''' </summary>
	''' <returns>clsDsCookType</returns>
	''' <remarks>Each parameter name must match the corresponding column to be searched.</remarks>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsCookType
		' Exact "=" matches for every parameter. With no parameters the "CookType" table receives
		' every row.
		Dim dsData As clsDsCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Create the WHERE clause, if applicable
			Dim lstWhere As New List(Of String)
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				' Thrown inside the Try, so it reaches the caller wrapped a second time by the
				' generic catch.
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddRange(aspParams)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataSet
						dsData = New clsDsCookType

						' Fill the DataSet
						adData.Fill(dsData, "CookType")
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dsData
	End Function


	''' <summary>
	''' Retrieves a set of CookType data, based on the parameters provided.
	'''	WHERE clauses are auto-generated in this method!
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause (or empty for no sort order)</param>
	''' <returns>clsDsCookType</returns>
	''' <remarks>Each parameter name must match the corresponding column to be searched.</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsCookType
		Dim dsData As clsDsCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Create the WHERE clause, if applicable
			Dim lstWhere As New List(Of String)
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' Added after the WHERE clause. Parameter names still map to columns by dropping the
			' '@'.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddRange(aspParams)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataSet
						dsData = New clsDsCookType

						' Fill the DataSet
						adData.Fill(dsData, "CookType")
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dsData
	End Function


	''' <summary>
	''' Retrieves a set of CookType data, based on the parameters provided.
	'''	WHERE clauses are auto-generated in this method!
	''' </summary>
	''' <returns>clsDsCookType</returns>
	''' <remarks>Each parameter name must match the corresponding column to be searched. 
	''' A LIKE condition will be used for String-type columns.</remarks>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsCookType
		' String values use LIKE and other values use "="; all conditions are joined with AND.
		Dim dsData As clsDsCookType

		Try
			' Create the SQL string
			Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

			' Create the WHERE clause, if applicable
			Dim lstWhere As New List(Of String)
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' A DBNull or Nothing value is not a String, so it gets "=", which matches no row.
				If TypeOf sp.Value Is String Then
					lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] LIKE " & sp.ParameterName)
				Else
					lstWhere.Add("[" & sp.ParameterName.Trim("@") & "] = " & sp.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Open the data connection
			Using cnData As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				' Create the command object
				Using cmdData As New System.Data.SqlClient.SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					' Add parameters
					cmdData.Parameters.AddRange(aspParams)

					' Create the data adapter
					Using adData As New System.Data.SqlClient.SqlDataAdapter(cmdData)

						' Create the DataSet
						dsData = New clsDsCookType

						' Fill the DataSet
						adData.Fill(dsData, "CookType")
					End Using
				End Using

				cnData.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
		End Try

		Return dsData
	End Function


End Class
