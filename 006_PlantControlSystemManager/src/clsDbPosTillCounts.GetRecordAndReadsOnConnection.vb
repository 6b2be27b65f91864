Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosTillCounts

#Region "Data Retrieval"

	''' <summary>
	''' Returns records that match the given parameter values.
	''' String parameters are compared with LIKE, all others with =.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsPosTillCounts
		' This method opens and closes its own connection from PcsConnectionString, unlike the
		' other methods, which use the caller's. Conditions from all parameters are joined with
		' AND, and no parameters returns the whole table. The SqlParameter objects are attached to
		' the command, and disposing the command does not detach them. A SqlParameter can belong
		' to only one SqlParameterCollection, so the same instances cannot be passed to a later
		' call.
		Dim objDs As clsDsPosTillCounts
		Dim strSelect As String

		Dim lstWhere As List(Of String) = New List(Of String)

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

			' Build up a WHERE clause based on the parameters passed in
			For Each spParam As SqlParameter In aspParams
				' This check runs inside the Try, so a missing '@' reaches the caller wrapped by
				' the catch below, with this message in InnerException. The name serves as both
				' column and placeholder, so without '@' the placeholder would not be a valid SQL
				' variable.
				If Not (spParam.ParameterName.StartsWith("@")) Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' The column name is the parameter name with '@' trimmed from both ends. For
					' example, "@DenominationID" yields "[DenominationID] LIKE @DenominationID",
					' so each parameter name must match a PosTillCounts column exactly. A string
					' value with no % or _ wildcard still matches only equal text.
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values, including DBNull.Value, use =. Under ANSI_NULLS ON, "=
					' NULL" matches no row.
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' Add the WHERE if applicable
			If lstWhere.Count > 0 Then
				' The conditions are joined with AND, for example "WHERE [fldSalesShiftID] =
				' @fldSalesShiftID AND [Count] = @Count". An empty parameter list adds no WHERE,
				' and every row is returned.
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Open the connection
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection is opened here and closed below. The Using block also closes it
				' when an exception leaves the block early.
				scConnection.Open()

				' Build the command
				Using sqlCommand As New SqlCommand(strSelect, scConnection)

					' Set the command timeout
					sqlCommand.CommandTimeout = 30

					' Add the parameters
					sqlCommand.Parameters.AddRange(aspParams)

					' Initialize the adapter
					Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

						' Create a new dataset
						objDs = New clsDsPosTillCounts

						' Fill the dataset
						sdaDataAdapter.Fill(objDs, "PosTillCounts")

					End Using
				End Using

				' Close the connection
				scConnection.Close()
			End Using

		Catch tae As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it keeps its type and stack trace instead of
			' being wrapped by the catch below.
			Throw

		Catch ex As Exception
			' Every other failure is wrapped with the original as InnerException. This covers a
			' SqlException from exceeding the 30-second CommandTimeout, an unknown column name,
			' and the '@' check above.
			Throw New ApplicationException("clsDbPosTillCounts.GetRecord: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		' This is reached only after a successful fill. Fill with the name "PosTillCounts" loads
		' the rows into the dataset table of that name. A different name would make Fill create a
		' separate untyped table.
		Return objDs

	End Function

	''' <summary>
	''' Returns the first record from the PosTillCounts table using the given connection
	''' </summary>
	''' <param name="scConnection"><see cref="SqlConnection">SqlConnection</see></param>
	''' <returns><see cref="clsDrPosTillCounts">clsDrPosTillCounts</see></returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPosTillCounts
		' This uses the caller's connection. Fill opens it if it is closed and closes it again
		' afterwards, and leaves an already open connection open. With no WHERE or ORDER BY, the
		' server decides which row comes first, so any row may be returned, or Nothing for an
		' empty table.
		Dim drPosTillCounts As clsDrPosTillCounts = Nothing
		Dim strSelect As String

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					Using dtPosTillCounts As New clsDtPosTillCounts
						' Fill the datatable
						sdaDataAdapter.Fill(dtPosTillCounts)

						' Must have at least 1 row
						If dtPosTillCounts.Rows.Count > 0 Then
							' Set the return value
							drPosTillCounts = CType(dtPosTillCounts.Rows(0), clsDrPosTillCounts)
						End If
					End Using

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataRow: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		' This returns Nothing when the table holds no rows.
		Return drPosTillCounts

	End Function

	''' <summary>
	''' Returns a single record from the PosTillCounts table using the given data
	''' </summary>
	''' <returns><see cref="clsDrPosTillCounts">clsDrPosTillCounts</see></returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrPosTillCounts
		' Every parameter becomes an exact = condition, strings included. When several rows match,
		' only the first row the server sends is kept, in no defined order.
		Dim drPosTillCounts As clsDrPosTillCounts = Nothing
		Dim strSelect As String
        Dim spParam As SqlParameter

		Dim lstWhere As List(Of String) = New List(Of String)

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

			' Build up a WHERE clause based on the parameters passed in
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' "@TillCountID" becomes "[TillCountID] = @TillCountID". The value is sent as a
                ' parameter, and only the name is placed in the text.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

			' Add the WHERE if applicable
			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Add the parameters
				sqlCommand.Parameters.AddRange(aspParams)

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					Using dtPosTillCounts As New clsDtPosTillCounts
						' Fill the datatable
						sdaDataAdapter.Fill(dtPosTillCounts)

						' Must have at least 1 row
						If dtPosTillCounts.Rows.Count > 0 Then
							' Set the return value
							drPosTillCounts = CType(dtPosTillCounts.Rows(0), clsDrPosTillCounts)
						End If
					End Using

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataRow: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		' This returns Nothing when no row matched. With no parameters, it returns the first row
		' of the whole table.
		Return drPosTillCounts

	End Function

	''' <summary>
	''' Returns a single record from the PosTillCounts table using the given data
	''' </summary>
	''' <returns><see cref="clsDrPosTillCounts">clsDrPosTillCounts</see></returns>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrPosTillCounts
		' String parameters use LIKE, so a pattern such as "%5%" can match many rows. Only the
		' first is kept, and without ORDER BY which one is not defined.
		Dim drPosTillCounts As clsDrPosTillCounts = Nothing
		Dim strSelect As String
        Dim spParam As SqlParameter

		Dim lstWhere As List(Of String) = New List(Of String)

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

			' Build up a WHERE clause based on the parameters passed in
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice between LIKE and = depends on the runtime type of Value, not on
                ' SqlDbType. A parameter declared as a character type but holding a non-String
                ' value still gets =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

			' Add the WHERE if applicable
			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Add the parameters
				sqlCommand.Parameters.AddRange(aspParams)

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					Using dtPosTillCounts As New clsDtPosTillCounts
						' Fill the datatable
						sdaDataAdapter.Fill(dtPosTillCounts)

						' Must have at least 1 row
						If dtPosTillCounts.Rows.Count > 0 Then
							' Set the return value
							drPosTillCounts = CType(dtPosTillCounts.Rows(0), clsDrPosTillCounts)
						End If
					End Using

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataRow: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		' This returns Nothing when no row matched the filter.
		Return drPosTillCounts

	End Function

	''' <summary>
	''' Returns a single record from the PosTillCounts table by the primary key
	''' </summary>
	''' <returns><see cref="clsDrPosTillCounts">clsDrPosTillCounts</see></returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intTillCountID As Integer) As clsDrPosTillCounts

		' The filter uses a fixed placeholder, so no name checks are needed. AddWithValue with an
		' Integer sends the value as an int.
		Dim drPosTillCounts As clsDrPosTillCounts = Nothing
		Dim strSelect As String ' Generic select/update/value holder

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Add the parameters
				sqlCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					Using dtPosTillCounts As New clsDtPosTillCounts
						' Fill the datatable
						sdaDataAdapter.Fill(dtPosTillCounts)

						' Must have at least 1 row, since this is by PK
						If dtPosTillCounts.Rows.Count > 0 Then
							' Set the return value
							drPosTillCounts = CType(dtPosTillCounts.Rows(0), clsDrPosTillCounts)
						End If
					End Using

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataRow: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		' This returns Nothing when no row has this TillCountID.
		Return drPosTillCounts

	End Function

	''' <summary>
	''' Returns the entire PosTillCounts table
	''' </summary>
	''' <returns><see cref="clsDtPosTillCounts">clsDtPosTillCounts</see></returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPosTillCounts
		' Every row of the table is loaded into memory.
		Dim dtPosTillCounts As clsDtPosTillCounts
		Dim strSelect As String

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					dtPosTillCounts = New clsDtPosTillCounts

					' Fill the datatable
					sdaDataAdapter.Fill(dtPosTillCounts)

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		' An empty table, not Nothing, is returned when PosTillCounts has no rows.
		Return dtPosTillCounts

	End Function

	''' <summary>
	''' Return the PosTillCounts table in the sort order specified
	''' </summary>
	''' <returns><see cref="clsDtPosTillCounts">clsDtPosTillCounts</see></returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtPosTillCounts
		' strOrderBy is appended verbatim after ORDER BY, so it must be valid SQL over the
		' selected columns, for example "[DenominationID] DESC".
		Dim dtPosTillCounts As clsDtPosTillCounts
		Dim strSelect As String

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] ORDER BY " & OrderByTerm(strOrderBy)

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					dtPosTillCounts = New clsDtPosTillCounts

					' Fill the datatable
					sdaDataAdapter.Fill(dtPosTillCounts)

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		Return dtPosTillCounts

	End Function

	''' <summary>
	''' Returns a PosTillCounts DataTable based on the given parameter values
	''' </summary>
	''' <returns><see cref="clsDtPosTillCounts">clsDtPosTillCounts</see></returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtPosTillCounts
		' An empty table, not Nothing, is returned when no row matches. With no parameters, the
		' whole table is returned.
		Dim dtPosTillCounts As clsDtPosTillCounts
		Dim strSelect As String
        Dim spParam As SqlParameter

		Dim lstWhere As List(Of String) = New List(Of String)

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

			' Build up a WHERE clause based on the parameters passed in
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only = is used here, even for string values. GetDataTableLike is the variant
                ' that applies LIKE to strings.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

			' Add the WHERE if applicable
			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Add the parameters
				sqlCommand.Parameters.AddRange(aspParams)

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					dtPosTillCounts = New clsDtPosTillCounts

					' Fill the datatable
					sdaDataAdapter.Fill(dtPosTillCounts)

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		Return dtPosTillCounts

	End Function

	''' <summary>
	''' Returns a PosTillCounts DataTable based on the given parameter values in the sort order specified
	''' </summary>
	''' <returns><see cref="clsDtPosTillCounts">clsDtPosTillCounts</see></returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtPosTillCounts
		Dim dtPosTillCounts As clsDtPosTillCounts
		Dim strSelect As String
        Dim spParam As SqlParameter

        Dim lstWhere As List(Of String) = New List(Of String)

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

			' Build up a WHERE clause based on the parameters passed in
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

			' Add the WHERE if applicable
			If lstWhere.Count > 0 Then
				' ORDER BY has to follow the WHERE clause in SQL. Appending it before the WHERE
				' would produce invalid syntax.
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Add the ORDER BY
			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Add the parameters
				sqlCommand.Parameters.AddRange(aspParams)

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					dtPosTillCounts = New clsDtPosTillCounts

					' Fill the datatable
					sdaDataAdapter.Fill(dtPosTillCounts)

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		Return dtPosTillCounts

	End Function

    ''' <summary>
    ''' Returns a PosTillCounts DataTable based on the given parameter values
    ''' </summary>
    ''' <returns><see cref="clsDtPosTillCounts">clsDtPosTillCounts</see></returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtPosTillCounts
        ' This behaves like GetDataTable with parameters, except that String values use LIKE. The
        ' caller supplies any % or _ wildcards inside the value.
        Dim dtPosTillCounts As clsDtPosTillCounts
        Dim strSelect As String
        Dim spParam As SqlParameter

        Dim lstWhere As List(Of String) = New List(Of String)

        Try

            ' Get the base select query
            strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

            ' Build up a WHERE clause based on the parameters passed in
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE if applicable
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Build the command
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 30

                ' Add the parameters
                sqlCommand.Parameters.AddRange(aspParams)

                ' Initialize the adapter
                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create a new datatable
                    dtPosTillCounts = New clsDtPosTillCounts

                    ' Fill the datatable
                    sdaDataAdapter.Fill(dtPosTillCounts)

                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & _
             ex.Message, ex)

        End Try

        Return dtPosTillCounts

    End Function

    ''' <summary>
    ''' Returns a PosTillCounts DataTable based on the given parameter values in the sort order specified
    ''' </summary>
    ''' <returns><see cref="clsDtPosTillCounts">clsDtPosTillCounts</see></returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtPosTillCounts
        ' The filter is the same as in GetDataTableLike, and strOrderBy is appended after it
        ' verbatim. strOrderBy must therefore be valid ORDER BY text over the selected columns.
        Dim dtPosTillCounts As clsDtPosTillCounts
        Dim strSelect As String
        Dim spParam As SqlParameter

        Dim lstWhere As List(Of String) = New List(Of String)

        Try

            ' Get the base select query
            strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

            ' Build up a WHERE clause based on the parameters passed in
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE if applicable
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Add the ORDER BY
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Build the command
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 30

                ' Add the parameters
                sqlCommand.Parameters.AddRange(aspParams)

                ' Initialize the adapter
                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create a new datatable
                    dtPosTillCounts = New clsDtPosTillCounts

                    ' Fill the datatable
                    sdaDataAdapter.Fill(dtPosTillCounts)

                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & _
             ex.Message, ex)

        End Try

        Return dtPosTillCounts

    End Function

	''' <summary>
	''' Returns a single record from the PosTillCounts table by the primary key
	''' </summary>
	''' <param name="intTillCountID">Primary Key</param>
	''' <returns><see cref="clsDtPosTillCounts">clsDtPosTillCounts</see></returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intTillCountID As Integer) As clsDtPosTillCounts

		' This returns a table with zero or one row, rather than Nothing, when the key is not
		' found.
		Dim dtPosTillCounts As clsDtPosTillCounts
		Dim strSelect As String ' Generic select/update/value holder

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Add the parameters
				sqlCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					dtPosTillCounts = New clsDtPosTillCounts
					' Fill the datatable
					sdaDataAdapter.Fill(dtPosTillCounts)

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		Return dtPosTillCounts

	End Function

	''' <summary>
	''' Returns a single record from the PosTillCounts table by the primary key in the sort
	''' order specified
	''' </summary>
	''' <param name="intTillCountID">Primary Key</param>
	''' <param name="strOrderBy">e.g., "Enabled, LastName"</param>
	''' <returns><see cref="clsDtPosTillCounts">clsDtPosTillCounts</see></returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intTillCountID As Integer) As clsDtPosTillCounts

		' strOrderBy must still be valid SQL even though sorting at most one row by key leaves the
		' result unchanged.
		Dim dtPosTillCounts As clsDtPosTillCounts
		Dim strSelect As String ' Generic select/update/value holder

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID ORDER BY " & OrderByTerm(strOrderBy)

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Add the parameters
				sqlCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new datatable
					dtPosTillCounts = New clsDtPosTillCounts
					' Fill the datatable
					sdaDataAdapter.Fill(dtPosTillCounts)

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		Return dtPosTillCounts

	End Function

	''' <summary>
	''' Returns the entire PosTillCounts table as a DataSet
	''' </summary>
	''' <returns><see cref="clsDsPosTillCounts">clsDsPosTillCounts</see></returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPosTillCounts
		' Fill uses "PosTillCounts" as the table name, so the rows go into the typed table of that
		' name in the dataset.
		Dim dsPosTillCounts As clsDsPosTillCounts
		Dim strSelect As String

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new dataset
					dsPosTillCounts = New clsDsPosTillCounts

					' Fill the dataset
					sdaDataAdapter.Fill(dsPosTillCounts, "PosTillCounts")

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		Return dsPosTillCounts

	End Function

	''' <summary>
	''' Return the entire PosTillCounts table in the sort order specified 
	''' </summary>
	''' <returns><see cref="clsDsPosTillCounts">clsDsPosTillCounts</see></returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPosTillCounts
		' strOrderBy is appended verbatim, so it must be valid ORDER BY text over the selected
		' columns.
		Dim dsPosTillCounts As clsDsPosTillCounts
		Dim strSelect As String

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] ORDER BY " & OrderByTerm(strOrderBy)


			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new dataset
					dsPosTillCounts = New clsDsPosTillCounts

					' Fill the dataset
					sdaDataAdapter.Fill(dsPosTillCounts, "PosTillCounts")

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		Return dsPosTillCounts

	End Function

	''' <summary>
	''' Returns a PosTillCounts DataSet based on the given parameter values
	''' </summary>
	''' <returns><see cref="clsDsPosTillCounts">clsDsPosTillCounts</see></returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPosTillCounts
		' An empty parameter list adds no WHERE, so the dataset then holds the entire table.
		Dim dsPosTillCounts As clsDsPosTillCounts
		Dim strSelect As String
        Dim spParam As SqlParameter

		Dim lstWhere As List(Of String) = New List(Of String)

		Try

			' Get the base select query
			strSelect = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

			' Build up a WHERE clause based on the parameters passed in
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only = is used here, even for string values. The rows land in the dataset table
                ' named "PosTillCounts".
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

			' Add the WHERE if applicable
			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Build the command
			Using sqlCommand As New SqlCommand(strSelect, scConnection)

				' Set the command timeout
				sqlCommand.CommandTimeout = 30

				' Add the parameters
				sqlCommand.Parameters.AddRange(aspParams)

				' Initialize the adapter
				Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

					' Create a new dataset
					dsPosTillCounts = New clsDsPosTillCounts

					' Fill the dataset
					sdaDataAdapter.Fill(dsPosTillCounts, "PosTillCounts")

				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & _
			 ex.Message, ex)

		End Try

		Return dsPosTillCounts

	End Function


#End Region ' Data Retrieval

End Class
