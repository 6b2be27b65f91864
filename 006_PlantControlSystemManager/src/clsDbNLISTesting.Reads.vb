' Reads rows of the NLISTesting table into a typed dataset, or into a single typed row, and every
' query selects the same thirteen columns in the same order. Each method builds its SELECT text,
' may add a WHERE clause from caller-supplied SqlParameter objects and an ORDER BY clause, and
' then fills the result through a SqlDataAdapter. Parameter names are checked against
' astrNLISTestingColumns by IsNLISTestingColumn, and sort text by CheckNLISTestingOrderBy, before
' either is put into the SQL text; values reach the server only as parameters. The dataset methods
' open their own connection from Connection.PcsConnectionString, while GetDataRow runs on a
' connection the caller owns. Failures other than a thread abort are rethrown as
' ApplicationException with the original kept as InnerException.
Partial Friend NotInheritable Class clsDbNLISTesting

#Region " Methods "

	''' <summary>
	''' Returns every row of the table. There is no WHERE and no ORDER BY, so the row order is
	''' whatever the server sends.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

			' The connection lives only for this call. End Using disposes it even when Open or
			' Fill throws, so the connection is released on the error path too.
			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					' Allows 30 seconds per command. A query that runs longer raises a
					' SqlException, which the generic catch below wraps.
					cmdSelect.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSet = New clsDsNLISTesting
						' Fill writes the rows into the dataset's table named NLISTesting and
						' matches result columns to that table's columns by name.
						daAdapter.Fill(GetDataSet, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged rather than wrapped like the other exceptions
			' below.
			Throw
		Catch Exp As Exception
			' Every other failure is wrapped with the table name. The original stays reachable
			' through InnerException, and its message is also copied into the new message.
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Same as the parameterless GetDataSet but with an ORDER BY. strOrderBy is validated and then
	''' inserted as given. An empty or Nothing value still yields a valid clause, ORDER BY (SELECT
	''' NULL).
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsNLISTesting
		Try
			' CheckNLISTestingOrderBy runs while the string is being built, so an invalid sort
			' text throws before any connection is opened.
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]" _
				& " ORDER BY " & CheckNLISTestingOrderBy(strOrderBy)

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSetSort = New clsDsNLISTesting
						daAdapter.Fill(GetDataSetSort, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]"

			' Holds one condition text per parameter, in the order the parameters were passed.
			Dim aliFields As New Generic.List(Of String)
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The parameter name serves twice: as the placeholder in the SQL and, once
				' trimmed, as the column name. It must therefore start with '@' to be a valid SQL
				' Server parameter reference.
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only names found in astrNLISTestingColumns may reach the SQL text, so the
				' concatenated column name cannot carry anything but a known column. The match
				' ignores case, so @FLDNLISTESTINGTYPE passes and is written into the SQL with the
				' caller's casing.
				If Not IsNLISTestingColumn(spParam.ParameterName.Trim(New Char() {"@"c})) Then
					Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes the '@', so @fldNLISTestingID becomes the condition
				' [fldNLISTestingID] = @fldNLISTestingID.
				aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' With zero parameters the list stays empty and the WHERE clause is skipped, so the
			' query returns the whole table.
			If (aliFields.Count > 0) Then
				' Strings.Join() only works correctly with an array, so use ToArray() of List(Of String)
				' Strings.Join() in vb.net works differently than in VBA; it returns an empty string if there are no values.
				strSQL &= " WHERE " & Strings.Join(aliFields.ToArray(), " AND ")
			End If

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					' Attaches the same parameter objects whose names built the WHERE clause, so
					' every placeholder in the text has a matching value.
					cmdSelect.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSet = New clsDsNLISTesting
						daAdapter.Fill(GetDataSet, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			' Validation failures thrown inside the Try also land here. They are wrapped again, so
			' callers find the column-name message inside this method's message.
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Combines the equality filter of the ParamArray GetDataSet with the validated sort of
	''' GetDataSetSort. The ORDER BY is appended after the WHERE clause, as SQL requires.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]"

			Dim aliFields As New Generic.List(Of String)
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not IsNLISTestingColumn(spParam.ParameterName.Trim(New Char() {"@"c})) Then
					Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " & spParam.ParameterName)
				End If
				aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If (aliFields.Count > 0) Then
				' Strings.Join() only works correctly with an array, so use ToArray() of List(Of String)
				' Strings.Join() in vb.net works differently than in VBA; it returns an empty string if there are no values.
				strSQL &= " WHERE " & Strings.Join(aliFields.ToArray(), " AND ")
			End If

			' The sort text is checked only after the parameters, so a bad parameter name is
			' reported before a bad sort text.
			strSQL &= " ORDER BY " & CheckNLISTestingOrderBy(strOrderBy)

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSetSort = New clsDsNLISTesting
						daAdapter.Fill(GetDataSetSort, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]"

			Dim aliFields As New Generic.List(Of String)
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not IsNLISTestingColumn(spParam.ParameterName.Trim(New Char() {"@"c})) Then
					Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " & spParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value. A String selects LIKE; anything
				' else, including Nothing and DBNull.Value, selects =. Under SQL Server's default
				' ANSI_NULLS setting, = against a null matches no rows.
				If (TypeOf spParam.Value Is String) Then
					aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aliFields.Count > 0) Then
				' Strings.Join() only works correctly with an array, so use ToArray() of List(Of String)
				' Strings.Join() in vb.net works differently than in VBA; it returns an empty string if there are no values.
				strSQL &= " WHERE " & Strings.Join(aliFields.ToArray(), " AND ")
			End If

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSetLike = New clsDsNLISTesting
						daAdapter.Fill(GetDataSetLike, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Applies the LIKE-for-strings filter of GetDataSetLike and then the validated ORDER BY of
	''' GetDataSetSort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]"

			Dim aliFields As New Generic.List(Of String)
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not IsNLISTestingColumn(spParam.ParameterName.Trim(New Char() {"@"c})) Then
					Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " & spParam.ParameterName)
				End If
				If (TypeOf spParam.Value Is String) Then
					aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aliFields.Count > 0) Then
				' Strings.Join() only works correctly with an array, so use ToArray() of List(Of String)
				' Strings.Join() in vb.net works differently than in VBA; it returns an empty string if there are no values.
				strSQL &= " WHERE " & Strings.Join(aliFields.ToArray(), " AND ")
			End If

			' Appended last, after any WHERE clause. An empty strOrderBy becomes ORDER BY (SELECT
			' NULL), which leaves the order unspecified.
			strSQL &= " ORDER BY " & CheckNLISTestingOrderBy(strOrderBy)

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSetLikeSort = New clsDsNLISTesting
						daAdapter.Fill(GetDataSetLikeSort, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Filters on fldNLISTestingID through one named parameter. The dataset holds the rows with
	''' that ID, or an empty NLISTesting table when none match.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal lngfldNLISTestingID As Long) As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID"

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long value, so the parameter is
					' sent as bigint.
					cmdSelect.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSet = New clsDsNLISTesting
						daAdapter.Fill(GetDataSet, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Applies the ID filter of the Long GetDataSet and then the validated sort. The sort only
	''' affects the order when several rows share the ID.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldNLISTestingID As Long) As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]" _
				& " WHERE [fldNLISTestingID] = @fldNLISTestingID" _
				& " ORDER BY " & CheckNLISTestingOrderBy(strOrderBy)

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSetSort = New clsDsNLISTesting
						daAdapter.Fill(GetDataSetSort, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Runs the same query as the Long GetDataSet and returns a dataset, not a row. Any rows with
	''' that ID are in its NLISTesting table, which is empty when none match.
	''' </summary>
	Friend Shared Function GetRecord(ByVal lngfldNLISTestingID As Long) As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]" _
				& " WHERE [fldNLISTestingID] = @fldNLISTestingID"

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetRecord = New clsDsNLISTesting
						daAdapter.Fill(GetRecord, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetRecord: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Builds its equality filter exactly as the ParamArray GetDataSet does. Nothing limits the
	''' result to one row, so every matching row is returned, and the whole table is returned when
	''' no parameters are passed.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]"

			Dim aliFields As New Generic.List(Of String)
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not IsNLISTestingColumn(spParam.ParameterName.Trim(New Char() {"@"c})) Then
					Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " & spParam.ParameterName)
				End If
				aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If (aliFields.Count > 0) Then
				' Strings.Join() only works correctly with an array, so use ToArray() of List(Of String)
				' Strings.Join() in vb.net works differently than in VBA; it returns an empty string if there are no values.
				strSQL &= " WHERE " & Strings.Join(aliFields.ToArray(), " AND ")
			End If

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetRecord = New clsDsNLISTesting
						daAdapter.Fill(GetRecord, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetRecord: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Uses the same LIKE-for-strings filter as GetDataSetLike. Failures are reported under the
	''' GetRecord message.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISTesting
		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]"

			Dim aliFields As New Generic.List(Of String)
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not IsNLISTestingColumn(spParam.ParameterName.Trim(New Char() {"@"c})) Then
					Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " & spParam.ParameterName)
				End If
				If (TypeOf spParam.Value Is String) Then
					aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aliFields.Count > 0) Then
				' Strings.Join() only works correctly with an array, so use ToArray() of List(Of String)
				' Strings.Join() in vb.net works differently than in VBA; it returns an empty string if there are no values.
				strSQL &= " WHERE " & Strings.Join(aliFields.ToArray(), " AND ")
			End If

			Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scnConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
						GetRecordLike = New clsDsNLISTesting
						daAdapter.Fill(GetRecordLike, "NLISTesting")
					End Using
				End Using
				scnConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetRecord: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Runs on the caller's connection and never opens or closes it here. SqlDataAdapter.Fill opens
	''' a closed connection for the call and closes it again, and leaves an open one open. With no
	''' WHERE clause it returns the first row the server sends, or Nothing when the table is empty.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbNLISTesting.clsDrNLISTesting
		' This default is the result whenever the Using blocks exit without reaching the Return
		' below, meaning no rows came back.
		GetDataRow = Nothing

		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]"

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
					Using dtTable As New clsDbNLISTesting.clsDtNLISTesting
						' Fill without a table name writes straight into dtTable, which lets the
						' cast below produce the typed row class.
						daAdapter.Fill(dtTable)
						If (dtTable.Rows.Count > 0) Then
							' Only the first row is returned, however many rows the table holds.
							Return CType(dtTable.Rows(0), clsDbNLISTesting.clsDrNLISTesting)
						End If
					End Using
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	''' <summary>
	''' Applies the equality filter of the ParamArray GetDataSet on the caller's connection. It
	''' returns the first matching row, or Nothing when none match. With no parameters it returns
	''' the first row of the whole table.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbNLISTesting.clsDrNLISTesting
		GetDataRow = Nothing

		Try
			Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], " _
				& "[fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], " _
				& "[fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], " _
				& "[fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " _
				& "[fldNLISTestingAction], [fldNLISTestingInstructions] " _
				& "FROM [NLISTesting]"

			Dim aliFields As New Generic.List(Of String)
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If Not IsNLISTestingColumn(spParam.ParameterName.Trim(New Char() {"@"c})) Then
					Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " & spParam.ParameterName)
				End If
				aliFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If (aliFields.Count > 0) Then
				' Strings.Join() only works correctly with an array, so use ToArray() of List(Of String)
				' Strings.Join() in vb.net works differently than in VBA; it returns an empty string if there are no values.
				strSQL &= " WHERE " & Strings.Join(aliFields.ToArray(), " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
					Using dtTable As New clsDbNLISTesting.clsDtNLISTesting
						daAdapter.Fill(dtTable)
						If (dtTable.Rows.Count > 0) Then
							' There is no ORDER BY, so when several rows match, the server decides
							' which one comes first.
							Return CType(dtTable.Rows(0), clsDbNLISTesting.clsDrNLISTesting)
						End If
					End Using
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & Exp.Message, Exp)
		Finally

		End Try
	End Function

	' Columns of the table that may appear in a WHERE or ORDER BY clause.
	Private Shared ReadOnly astrNLISTestingColumns() As String = {"fldNLISTestingID", "fldNLISTestingType", _
		"fldNLISTestingProgram", "fldNLISTestingstatusCode", "fldNLISTestingStateCode", _
		"fldNLISTestingProcessorType", "fldNLISTestingRegim", "fldNLISTestingBasis", _
		"fldNLISTestingReportable", "fldNLISTestingCritical", "fldNLISTestingResidue", _
		"fldNLISTestingAction", "fldNLISTestingInstructions"}

	''' <summary>
	''' Scans astrNLISTestingColumns linearly with an ordinal, case-insensitive comparison. The name
	''' must equal a whole entry without brackets or '@', so "[fldNLISTestingID]" returns False and
	''' callers strip those first. Nothing or an empty name also returns False.
	''' </summary>
	Private Shared Function IsNLISTestingColumn(ByVal strName As String) As Boolean
		For Each strColumn As String In astrNLISTestingColumns
			If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then
				Return True
			End If
		Next
		Return False
	End Function

	' Accepts only a comma separated list of table columns, each optionally followed by ASC or DESC.
	Private Shared Function CheckNLISTestingOrderBy(ByVal strOrderBy As String) As String
		' Nothing and the empty string mean no sort; they give a term that leaves the order unspecified.
		If String.IsNullOrEmpty(strOrderBy) Then
			' SQL Server rejects a plain constant in ORDER BY but accepts a subquery. (SELECT
			' NULL) therefore keeps the clause valid while imposing no order.
			Return "(SELECT NULL)"
		End If

		' Each comma-separated part is checked on its own. An empty part, such as the one after
		' the trailing comma in "fldNLISTestingID,", has zero words and throws.
		For Each strPart As String In strOrderBy.Split(","c)
			' Splitting on spaces, tabs and line breaks, with empty entries removed, tolerates
			' extra whitespace. For example, " fldNLISTestingType  DESC " gives two words.
			Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			Dim blnValid As Boolean = (astrWords.Length = 1 OrElse astrWords.Length = 2)
			If blnValid Then
				' Brackets are stripped only for this check. "[fldNLISTestingID]" passes as
				' fldNLISTestingID and stays bracketed in the returned text.
				blnValid = IsNLISTestingColumn(astrWords(0).TrimStart("["c).TrimEnd("]"c))
			End If
			' A second word must be ASC or DESC, in any case. "fldNLISTestingID desc" passes,
			' "fldNLISTestingID DOWN" throws, and three words already failed the length test
			' above.
			If blnValid AndAlso astrWords.Length = 2 Then
				blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
					OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
			End If
			If Not blnValid Then
				' The message reports the whole original text, not just the part that failed.
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next

		' The input is returned unchanged rather than rebuilt from the parsed words, so the SQL
		' receives exactly the text that passed the checks, whitespace and brackets included. For
		' example, "fldNLISTestingType DESC, [fldNLISTestingID]" comes back as is.
		Return strOrderBy
	End Function

#End Region

End Class
