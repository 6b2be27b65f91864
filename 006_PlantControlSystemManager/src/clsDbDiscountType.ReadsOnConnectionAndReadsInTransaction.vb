Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDiscountType

#Region "Get DataSet"
	''' <summary>
	''' Exact-match filter, then sort. Each parameter's name picks its column, all conditions are
	''' joined with AND, and strOrderBy must pass the sort pattern checked below.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsDiscountType
		Try
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim astrWhere As New Generic.List(Of String)

			'SQL Statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'Add parameters to the where clause of the SQL statement
			For Each aspParam In aspParams
				'Make sure parameter has the appropriate prefix
				If Not (aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
				End If
				' Each parameter name is also the column name, so "@fldDiscountTypeActive" gives
				' "[fldDiscountTypeActive] = @fldDiscountTypeActive". A name that is not a
				' DiscountType column fails at the server. Trim strips '@' from both ends of the
				' name.
				astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			' Conditions are joined with AND. With no parameters there is no WHERE and every row
			' is returned.
			If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			'add order by statement
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			' strOrderBy is spliced into the SQL as text, not sent as a parameter. The pattern
			' just above admits only column names, each with an optional ASC or DESC, e.g.
			' "[fldDiscountTypeDescription] DESC, fldDiscountTypeID". An empty string fails the
			' pattern, and Nothing makes Regex.IsMatch throw. Either way the catch below wraps the
			' error.
			strSQL &= " ORDER BY " & strOrderBy

			' The caller's SqlParameter objects join this command's collection. ADO.NET refuses a
			' parameter that already belongs to another collection, so every call needs fresh
			' instances.
			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command. Names and values passed in parameter
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					' Fill loads the table named "DiscountType". If the data set has no table of
					' that name, Fill adds a new untyped one instead. A closed connection is
					' opened and closed again by Fill; an open one is left open.
					Dim dsDataSet As New clsDsDiscountType

					'Fill Dataset and return
					daAdapter.Fill(dsDataSet, "DiscountType")
          Return dsDataSet
        End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown as is, so it is not wrapped into ApplicationException by
			' the next catch.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped once more with this prefix, with the original kept as
			' InnerException. That includes the ApplicationExceptions thrown above for a missing
			' '@' or a rejected sort.
			Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Pattern filter, unsorted. String values use LIKE, all other values use =, and conditions are
	''' joined with AND.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsDiscountType
		Try
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim astrWhere As New Generic.List(Of String)

			'SQL Statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'Add parameters to the where clause of the SQL statement
			For Each aspParam In aspParams
				'Make sure parameter has the appropriate prefix
				If Not (aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
				End If
				' String values are matched with LIKE, so the caller supplies the wildcards. For
				' example, "Staff%" matches any value starting with "Staff". %, _ and [ ] keep
				' their LIKE meaning. Numbers, booleans and other non-string values are compared
				' with =.
				If TypeOf aspParam.Value Is String Then
					astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			'Now create and execute the command
			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command. Names and values passed in parameter
				cmCommand.Parameters.AddRange(aspParams)
				' After 30 seconds SqlClient ends the query with a SqlException, which the catch
				' below wraps.
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsDiscountType

					'Fill Dataset and return
					daAdapter.Fill(dsDataSet, "DiscountType")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Pattern filter as in GetDataSetLike, plus the sort check. A bad sort throws before any
	''' command is built.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsDiscountType
		Try
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim astrWhere As New Generic.List(Of String)

			'SQL Statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'Add parameters to the where clause of the SQL statement
			For Each aspParam In aspParams
				'Make sure parameter has the appropriate prefix
				If Not (aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
				End If
				If TypeOf aspParam.Value Is String Then
					astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			'add order by statement
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL &= " ORDER BY " & strOrderBy

			'Now create and execute the command
			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command. Names and values passed in parameter
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsDiscountType

					'Fill Dataset and return
					daAdapter.Fill(dsDataSet, "DiscountType")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a data set whose DiscountType table holds the rows with this ID. An unknown ID gives
	''' an empty table, not an error.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldDiscountTypeID As Long) As clsDsDiscountType
		Try
			'SQL statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType] " & _
			 "WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

			'Now create and execute the command
			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command
				cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
				' AddWithValue infers the SQL type from the Long argument, so the ID is sent as
				' bigint.
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsDiscountType

					'Fill Dataset and return
					daAdapter.Fill(dsDataSet, "DiscountType")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Same filter as GetDataSet by ID, with strOrderBy validated by the same pattern before the
	''' query runs.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldDiscountTypeID As Long) As clsDsDiscountType
		Try
			'SQL statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType] " & _
			 "WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

			'add order by statement
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL &= " ORDER BY " & strOrderBy

			'Now create and execute the command
			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command
				cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsDiscountType

					'Fill Dataset and return
					daAdapter.Fill(dsDataSet, "DiscountType")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "Get Record(s)"


	''' <summary>
	''' Same query and result as GetDataSet by ID. Only the error prefix differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldDiscountTypeID As Long) As clsDsDiscountType
		Try
			'SQL statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType] " & _
			 "WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

			'Now create and execute the command
			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command
				cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsDiscountType

					'Fill Dataset and return
					daAdapter.Fill(dsDataSet, "DiscountType")
          Return dsDataSet
        End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetRecord: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns the whole data set, not a single row. Names follow the column rule above, and an
	''' empty argument list returns every row.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsDiscountType
		Try
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim astrWhere As New Generic.List(Of String)

			'SQL Statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'Add parameters to the where clause of the SQL statement
			For Each aspParam In aspParams
				'Make sure parameter has the appropriate prefix
				If Not (aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
				End If
				astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command. Names and values passed in parameter
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsDiscountType

					'Fill Dataset and return
					daAdapter.Fill(dsDataSet, "DiscountType")
          Return dsDataSet
        End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetRecord: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' LIKE for string values and = for the rest, joined with AND. The result is a data set that
	''' may hold many rows.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsDiscountType
		Try
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim astrWhere As New Generic.List(Of String)

			'SQL Statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'Add parameters to the where clause of the SQL statement
			For Each aspParam In aspParams
				'Make sure parameter has the appropriate prefix
				If Not (aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
				End If
				If TypeOf aspParam.Value Is String Then
					astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command. Names and values passed in parameter
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Dim dsDataSet As New clsDsDiscountType

					'Fill Dataset and return
					daAdapter.Fill(dsDataSet, "DiscountType")
          Return dsDataSet
        End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetRecord: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "Get Data Reader"

	''' <summary>
	''' Reads the whole table with no WHERE and no ORDER BY and keeps only the first row, so which
	''' row comes back is up to the server. Returns Nothing when the table is empty.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbDiscountType.clsDrDiscountType
		Dim drDiscountType As clsDbDiscountType.clsDrDiscountType = Nothing

		' stTransaction must be the pending transaction on scConnection if there is one. SqlClient
		' refuses to run a command without it while one is pending. Nothing is accepted when none
		' is pending.
		Try
			'SQL statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'Create the command
			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				' Attempt to fill dataset
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Using dtDiscountType As New clsDbDiscountType.clsDtDiscountType
						daAdapter.Fill(dtDiscountType)
						If dtDiscountType.Rows.Count > 0 Then
							' Only the first row is kept. Any other rows are dropped with the
							' table.
							drDiscountType = dtDiscountType.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try


		' Nothing here means no row was read. Errors never reach this line, since they are thrown
		' above.
		Return drDiscountType
	End Function


	''' <summary>
	''' Exact-match filter using the same name-to-column rule. When several rows match, only the
	''' first is returned, in no defined order. No match returns Nothing.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDbDiscountType.clsDrDiscountType
		Dim drDiscountType As clsDbDiscountType.clsDrDiscountType = Nothing

		Try
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim astrWhere As New Generic.List(Of String)

			'SQL Statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'Add parameters to the where clause of the SQL statement
			For Each aspParam In aspParams
				'Make sure parameter has the appropriate prefix
				If Not (aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
				End If
				astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command. Names and values passed in parameter
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Using dtDiscountType As New clsDbDiscountType.clsDtDiscountType
						daAdapter.Fill(dtDiscountType)
						If dtDiscountType.Rows.Count > 0 Then
							drDiscountType = dtDiscountType.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

		Return drDiscountType
	End Function

	''' <summary>
	''' LIKE for string values and = for the rest. Only the first matching row is returned, or
	''' Nothing when none match.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDbDiscountType.clsDrDiscountType
		Dim drDiscountType As clsDbDiscountType.clsDrDiscountType = Nothing

		Try
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim astrWhere As New Generic.List(Of String)

			'SQL Statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'Add parameters to the where clause of the SQL statement
			For Each aspParam In aspParams
				'Make sure parameter has the appropriate prefix
				If Not (aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
				End If
				If TypeOf aspParam.Value Is String Then
					astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command. Names and values passed in parameter
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Using dtDiscountType As New clsDbDiscountType.clsDtDiscountType
						daAdapter.Fill(dtDiscountType)
						If dtDiscountType.Rows.Count > 0 Then
							drDiscountType = dtDiscountType.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

        Return drDiscountType
    End Function

    ''' <summary>
    ''' Returns the row with this ID, or Nothing when none has it.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldDiscountTypeID As Long) As clsDbDiscountType.clsDrDiscountType
        Dim drDiscountType As clsDbDiscountType.clsDrDiscountType = Nothing

        Try
            'SQL statement
            Dim strSQL As String = _
             "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
             "FROM [DiscountType] " & _
             "WHERE [fldDiscountTypeID] = @fldDiscountTypeID"

            'Create the command and assign the parameters
            Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout to 30 seconds
                cmCommand.CommandTimeout = 30

                'Add parameters to command
                cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)

                ' Attempt to fill dataset
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
                    Using dtDiscountType As New clsDbDiscountType.clsDtDiscountType
                        daAdapter.Fill(dtDiscountType)
                        If dtDiscountType.Rows.Count > 0 Then
                            drDiscountType = dtDiscountType.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataRow: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try


        Return drDiscountType
    End Function

#End Region

#Region "Get Data Table(s)"

    ''' <summary>
    ''' Returns every row, unsorted. The table is handed back undisposed, and the caller owns it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbDiscountType.clsDtDiscountType

        Try
            'SQL statement
            Dim strSQL As String = _
             "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
             "FROM [DiscountType]"

            'Create the command
            Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout to 30 seconds
                cmCommand.CommandTimeout = 30

                'Create a new data table
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
                    Dim dtTable As New clsDbDiscountType.clsDtDiscountType

                    ' Attempt to fill data table
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try

    End Function
	''' <summary>
	''' Every row, sorted by strOrderBy. The expression must pass the pattern check or an
	''' ApplicationException is thrown before the query runs.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbDiscountType.clsDtDiscountType

		Try
			'SQL statement to run the select statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'add order by statement
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL &= " ORDER BY " & strOrderBy

			'Create the command
			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Create a new data table
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Dim dtTable As New clsDbDiscountType.clsDtDiscountType

					' Attempt to fill data table
					daAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Exact-match filter into a typed table. With no parameters every row is returned.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDbDiscountType.clsDtDiscountType
		Try
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim astrWhere As New Generic.List(Of String)

			'SQL Statement
			Dim strSQL As String = _
			 "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] " & _
			 "FROM [DiscountType]"

			'Add parameters to the where clause of the SQL statement
			For Each aspParam In aspParams
				'Make sure parameter has the appropriate prefix
				If Not (aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
				End If
				astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' The command runs on stTransaction, so it sees that transaction's uncommitted
			' changes.
			Using cmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				'Set command timeout to 30 seconds
				cmCommand.CommandTimeout = 30

				'Add parameters to command. Names and values passed in parameter
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmCommand)
					Dim dtTable As New clsDbDiscountType.clsDtDiscountType

					'Fill data table and return
					daAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
		End Try

	End Function

#End Region

End Class
