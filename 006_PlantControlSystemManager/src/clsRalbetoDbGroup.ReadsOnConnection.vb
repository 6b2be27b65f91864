' Builds and runs SELECT queries over the three columns of the Group table on a caller-supplied
' SqlConnection, and returns the rows as the typed clsRalbetoDtGroup table, the typed
' clsRalbetoDsGroup set or a single clsRalbetoDrGroup row. Each method composes its SQL text and
' may append a WHERE clause built from the names of the SqlParameter objects passed in. The Sort
' variants also append an ORDER BY checked by ValidateOrderBy. The result is filled by a
' SqlDataAdapter under a 15-second command timeout, and the Like variants differ only in turning
' string-valued parameters into LIKE tests. Every failure except a thread abort surfaces as an
' ApplicationException prefixed with the class name, and the methods are Shared and keep no state
' between calls.
Partial Friend NotInheritable Class clsRalbetoDbGroup

#Region " Methods - Data Retrieval (Sort)"

	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtGroup

		Try
			' Fill the data table.
			Dim aspParam As System.Data.SqlClient.SqlParameter
			' Holds one predicate per parameter, in the order the parameters were passed.
			Dim aryWhereClauses As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			' Add the parameterised WHERE Clause if a WHERE is specified.
			For Each aspParam In aspParams
				' A name without the leading '@' is refused because the same name is used as the
				' SQL placeholder. The ApplicationException thrown here is caught by the handler
				' below and wrapped in a second one.
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' Trim strips '@' from both ends of the name to get the column, so "@GroupName"
				' becomes "[GroupName]" and is compared with the placeholder of the same name.
				aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName))
			Next
			' Clauses are joined with AND, so a row must satisfy every parameter; Join here is the
			' Visual Basic string function.
			If aryWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

			' ORDER BY text cannot be sent as a parameter, so it is checked by ValidateOrderBy and
			' appended verbatim. A rejected value raises ArgumentException before any command is
			' created.
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				' Fifteen seconds, half of ADO.NET's 30-second default, so a slow query fails
				' sooner and is reported through the wrapper below.
				scCommand.CommandTimeout = 15
				' The caller's own SqlParameter objects are attached to this command. ADO.NET
				' refuses a parameter that already belongs to another command's collection, and
				' that error is wrapped below like any other.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dtReturn As New clsRalbetoDtGroup
					' Fill opens scConnection if it is closed and closes it again afterwards, but
					' leaves an already open connection open.
					sdaAdapter.Fill(dtReturn)

					Return dtReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			' A thread abort is rethrown as is, so it is not reported as a data retrieval error.
			Throw

		Catch ex As System.Exception
			' The original exception stays reachable as InnerException and its message is
			' appended, so SQL Server's error text is kept.
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns Group rows filtered by the supplied parameters, without sorting. String values are
	''' compared with LIKE and all others with equality.
	''' </summary>
	Friend Shared Function GetDataTableLike( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtGroup

		Try
			' Fill the data table.
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim aryWhereClauses As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			' Add the parameterised WHERE Clause if a WHERE is specified.
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' The choice rests on the runtime type of Value: a String gives LIKE, and anything
				' else, including DBNull or Nothing, gives "=". No wildcards are added, so a value
				' of "Mix%" for @GroupName matches names starting with "Mix", while "Mixer"
				' without a wildcard acts like an equality test.
				If TypeOf aspParam.Value Is String Then
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName))
				Else
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName))
				End If
			Next
			If aryWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

			' No ORDER BY is appended here, so rows come back in whatever order SQL Server returns
			' them.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dtReturn As New clsRalbetoDtGroup
					sdaAdapter.Fill(dtReturn)

					Return dtReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
	''' GetDataTableSort. ValidateOrderBy runs after the WHERE is built, so a missing '@' is
	''' reported before the sort text is examined.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtGroup

		Try
			' Fill the data table.
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim aryWhereClauses As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			' Add the parameterised WHERE Clause if a WHERE is specified.
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName))
				Else
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName))
				End If
			Next
			If aryWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

			' Appended after the WHERE because SQL requires ORDER BY to follow it.
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dtReturn As New clsRalbetoDtGroup
					sdaAdapter.Fill(dtReturn)

					Return dtReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

#End Region

#Region " Methods - Data Retrieval (Primary Key - DataTable)"

	''' <summary>
	''' Returns the rows whose GroupID equals intGroupID, or an empty typed table when none match.
	''' </summary>
	Friend Shared Function GetDataTable( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal intGroupID As Integer) As clsRalbetoDtGroup

		Try
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				' AddWithValue infers SqlDbType.Int from the Integer argument, so the key is
				' compared as an int parameter.
				scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dtReturn As New clsRalbetoDtGroup
					sdaAdapter.Fill(dtReturn)

					Return dtReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Same key lookup with an ORDER BY. The sort text is validated while the SQL string is built,
	''' so a bad value fails before the database is contacted.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal intGroupID As Integer) As clsRalbetoDtGroup

		Try
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dtReturn As New clsRalbetoDtGroup
					sdaAdapter.Fill(dtReturn)

					Return dtReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

#End Region

#Region " Methods - Data Retrieval (DataSet)"

	''' <summary>
	''' Returns every row of Group inside the typed DataSet, with no filter or sort.
	''' </summary>
	Friend Shared Function GetDataSet( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDsGroup

		Try
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					' Fill with the name "Group" puts the rows into the set's table of that name,
					' and creates such a table if the set has none.
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns all rows, sorted by the validated strOrderBy.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDsGroup

		Try
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns, in the typed DataSet, the rows equal on every parameter, unsorted. An empty
	''' parameter list returns every row.
	''' </summary>
	Friend Shared Function GetDataSet( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsGroup

		Try
			' Try to retrieve the data
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim aryWhereClauses As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			' Add the parameterised WHERE Clause if a WHERE is specified.
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName))
			Next
			If aryWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function


	''' <summary>
	''' Applies the equality filter plus the validated ORDER BY, and returns the result in the typed
	''' DataSet.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsGroup

		Try
			' Try to retrieve the data
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim aryWhereClauses As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			' Add the parameterised WHERE Clause if a WHERE is specified.
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName))
			Next
			If aryWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Applies LIKE for string values and equality for others, and returns the result in the
	''' DataSet without sorting.
	''' </summary>
	Friend Shared Function GetDataSetLike( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsGroup

		Try
			' Try to retrieve the data
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim aryWhereClauses As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			' Add the parameterised WHERE Clause if a WHERE is specified.
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName))
				Else
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName))
				End If
			Next
			If aryWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Combines LIKE filtering with validated sorting, and returns the result in the DataSet.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsGroup

		Try
			' Try to retrieve the data
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim aryWhereClauses As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			' Add the parameterised WHERE Clause if a WHERE is specified.
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName))
				Else
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName))
				End If
			Next
			If aryWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

#End Region

#Region " Methods - Data Retrieval (Primary Key - DataSet)"

	''' <summary>
	''' Looks up by key and returns the typed DataSet. Its "Group" table has no rows when no row has
	''' that GroupID.
	''' </summary>
	Friend Shared Function GetDataSet( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal intGroupID As Integer) As clsRalbetoDsGroup

		Try
			' Try to retrieve the data.
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Looks up by key with a validated ORDER BY and returns the DataSet.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal intGroupID As Integer) As clsRalbetoDsGroup

		Try
			' Try to retrieve the data.
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Runs the same query as GetDataSet with intGroupID and returns the same kind of set; only the
	''' method name in its error message differs.
	''' </summary>
	Friend Shared Function GetRecord( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal intGroupID As Integer) As clsRalbetoDsGroup

		Try
			' Try to retrieve the data.
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					' An unknown GroupID gives a set whose Group table has no rows, not Nothing
					' and not an error.
					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetRecord: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Nothing limits the result to one row: every row equal on all parameters is returned, or all
	''' rows when none are passed.
	''' </summary>
	Friend Shared Function GetRecord( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsGroup

		Try
			' Try to retrieve the data.
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim aryWhereClauses As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			' Add the parameterised WHERE Clause if a WHERE is specified.
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName))
			Next
			If aryWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetRecord: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' String values become LIKE tests with no added wildcards, and other values stay equality
	''' tests; every matching row is returned.
	''' </summary>
	Friend Shared Function GetRecordLike( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsGroup

		Try
			' Try to retrieve the data.
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim aryWhereClauses As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			' Add the parameterised WHERE Clause if a WHERE is specified.
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName))
				Else
					aryWhereClauses.Add(("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName))
				End If
			Next
			If aryWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsReturn As New clsRalbetoDsGroup
					sdaAdapter.Fill(dsReturn, "Group")

					Return dsReturn
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetRecord: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try
	End Function

#End Region

#Region " Methods - Data Retrieval (DataRow)"

	''' <summary>
	''' Returns the first row of the unfiltered Group query, or Nothing when the table is empty. The
	''' command is enlisted in stTransaction, which must belong to scConnection, so the read runs
	''' inside that transaction and sees its uncommitted changes.
	''' </summary>
	Friend Shared Function GetDataRow( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsRalbetoDrGroup

		Dim drReturn As clsRalbetoDrGroup = Nothing

		Try
			' Try to retrieve the data.
			Dim strSQL As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Using dtReturn As New clsRalbetoDtGroup
						sdaAdapter.Fill(dtReturn)

						' No ORDER BY is applied, so row 0 is simply the first row in the order
						' SQL Server sent them.
						If dtReturn.Rows.Count > 0 Then
							' DirectCast succeeds only if clsRalbetoDtGroup creates clsRalbetoDrGroup
							' rows. Otherwise the InvalidCastException is wrapped below.
							drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrGroup)
						End If
					End Using
				End Using
			End Using

		Catch exSql As System.Threading.ThreadAbortException
			Throw

		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & ex.Message, ex)

		End Try

		' Reached only when no exception occurred, so Nothing signals an empty table rather than
		' an error.
		Return drReturn

	End Function

#End Region

#Region " Methods - Helpers"

	' Accepts only a list of column names, each optionally followed by ASC or DESC.
	Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
		' Matches one sort item: a bracketed name without inner brackets, or a run of letters,
		' digits and underscores. It may be followed by a dot and a second such name, then by
		' whitespace and ASC or DESC.
		Dim strColumn As String = "(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))?(\s+(ASC|DESC))?"
		' The pattern is anchored at both ends, takes comma-separated items and ignores case, so
		' "asc" passes. "[Group].GroupName desc, GroupID" is accepted, while "GroupName ASC DESC"
		' fails because a second direction has no place in the pattern. Nothing, or text with no
		' name at all, throws.
		If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			Throw New System.ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
		End If
		' The accepted text is returned unchanged, including any surrounding whitespace, and the
		' callers concatenate it directly into the SQL.
		Return strOrderBy
	End Function

#End Region

End Class
