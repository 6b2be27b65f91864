Partial Friend NotInheritable Class clsDbPIC
    ' ***********************************************************************************************
    ' Routine:  GetDataTableLike
    ' 
    ' Purpose:  Return SQL query results in a DataTable.  All string fields use the LIKE comparison
    '           (fldCode = "A" and name = "B" becomes WHERE fldCode LIKE "A" AND fldName LIKE "B").
    '           All other field types use the = comparison.
    ' 
    ' Inputs:   scConnection    - pointer to open SqlConnection
    '           stTransaction   - pointer to SQL transaction
    '           aspParams       - variable-length list of SqlParameters.  These are sql fields
    '                             and their value used to query for specific records.
    ' 
    ' Returns:  Pointer to a DataTable
    ' ***********************************************************************************************
	Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
										ByVal stTransaction As SqlClient.SqlTransaction, _
										ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPIC


		Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter


			strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each spParam In aspParams
				' This check runs before any SQL is built. Each parameter name is used twice: as
				' the placeholder, and with '@' removed as the column name. This exception is
				' caught below and wrapped like any other failure.
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If Not (TypeOf spParam.Value Is String) Then
					' Any value that is not a String, including Nothing and DBNull, is compared
					' with "=". Trim removes '@' from both ends of the name, so "@fldPICCode"
					' filters on [fldPICCode].
					asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				Else
					' String values are compared with LIKE, so the caller supplies the wildcards.
					' "A%" finds codes starting with A, and a value without % or _ acts as an
					' exact match.
					asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				End If
			Next

			If (asWhere.Count > 0) Then
				' With @fldPICCode = "A%" and @fldPICName = "B%" this gives "... FROM [PIC] WHERE
				' [fldPICCode] LIKE @fldPICCode AND [fldPICName] LIKE @fldPICName". With no
				' parameters there is no WHERE, and every row is returned.
				strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' The limit is 30 seconds. A slower query fails with a timeout, which the catch
				' below wraps.
				scCommand.CommandTimeout = 30
				' The parameters are added only after the SQL text has been built from their
				' names. A SqlParameter can belong to one SqlParameterCollection at a time, and
				' these objects are now attached to this command.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtPIC

                    sdaDataAdapter.Fill(GetDataTableLike)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Every other failure is wrapped, with the original kept as InnerException.
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

    End Function

    ''' <summary>
    ''' This matches GetDataTableLike but adds an ORDER BY built from strOrderBy. String parameters
    ''' use LIKE and all others use "=". strOrderBy must pass CheckOrderBy, or the routine throws
    ''' before querying.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPIC

        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter


            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If Not (TypeOf spParam.Value Is String) Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                End If
            Next

            ' The WHERE clause has to be complete before ORDER BY is appended below.
            If (asWhere.Count > 0) Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' ORDER BY must come after the WHERE clause. The sort text goes through CheckOrderBy
            ' because it is joined into the SQL string, not sent as a parameter.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtPIC

                    sdaDataAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ' ***********************************************************************************************
    ' Routine:  GetDataTable
    ' 
    ' Purpose:  Return SQL query results in a DataTable.  All fields (columns) are returned.  
    '           The clsDtPIC class is a specific implementation of the System.Data.DataTable class.
    ' 
    ' Inputs:   scConnection        - pointer to open SqlConnection
    '           stTransaction       - pointer to SQL transaction
    '           Optional WHERE field values (only a single parameter is defined since this routine 
    '              generally returns only one record even though it may return a table)
    ' 
    ' Returns:  Pointer to a DataTable
    ' ***********************************************************************************************
	Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
										ByVal stTransaction As SqlClient.SqlTransaction, _
										ByVal strfldPICCode As String) As clsDtPIC


		Try
			Dim strSql As String

			' This is an exact match on the code only. Wildcard characters in strfldPICCode are
			' compared literally, not as patterns.
			strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC] WHERE " & _
					"[fldPICCode] = @fldPICCode"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new table is created on every call, so no rows are left over from earlier
                    ' queries.
                    GetDataTable = New clsDtPIC

                    sdaDataAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

    End Function

    ''' <summary>
    ''' This matches GetDataTable but sorts the rows. Because every row shares the requested code,
    ''' the sort only decides order among duplicates of that code.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal strfldPICCode As String) As clsDtPIC


        Try
            Dim strSql As String

            ' The ORDER BY text is checked by CheckOrderBy while the string is built, so a bad
            ' clause throws before the command is created.
            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC] WHERE " & _
                    "[fldPICCode] = @fldPICCode" & _
                    " ORDER BY " & CheckOrderBy(strOrderBy)


            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtPIC

                    sdaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ' ***********************************************************************************************
    ' Routine:  GetDataSet
    ' 
    ' Purpose:  Return SQL query results in a DataSet.  Since the DataSet returned has only one table,
    '           all fields (columns) are returned.  The underlying table is called "PIC".
    ' 
    ' Inputs:   scConnection        - pointer to open SqlConnection
    '           stTransaction       - pointer to SQL transaction
    '           ***No parameters are supported with this routine.  Use one of the overloaded versions.
    ' 
    ' Returns:  Pointer to a DataSet
    ' ***********************************************************************************************
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPIC

        Try
            ' No filter is applied, so every row of [PIC] is returned.
            Dim strSql As String = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPIC

                    ' Fill adds rows to the DataSet table named "PIC", creating it if the DataSet
                    ' has no table by that name. The DataSet is new here, so the table starts
                    ' empty.
                    sdaDataAdapter.Fill(GetDataSet, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This returns every row of [PIC] in a new DataSet, sorted by strOrderBy after CheckOrderBy
    ''' accepts it.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPIC

        Try
            Dim strSql As String = "SELECT [fldPICCode], [fldPICName] FROM [PIC]" & _
                    " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPIC

                    sdaDataAdapter.Fill(GetDataSetSort, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ' ***********************************************************************************************
    ' Routine:  GetDataSet
    ' 
    ' Purpose:  Return SQL query results in a DataSet.  All fields (columns) are returned.  The 
    '           underlying table is called "PIC".
    ' 
    ' Inputs:   scConnection    - pointer to open SqlConnection
    '           stTransaction   - pointer to SQL transaction
    '           aspParams       - variable-length list of SqlParameters.  These are sql fields
    '                             and their value used to query for specific records.
    ' 
    ' Returns:  Pointer to a DataSet
    ' ***********************************************************************************************
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsPIC

        ' Unlike the Like routines, this overload compares every value with "=", strings included.
        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' % and _ in string values are compared literally here. Pattern matching needs
                ' GetDataSetLike or GetRecordLike.
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If (asWhere.Count > 0) Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPIC

                    sdaDataAdapter.Fill(GetDataSet, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' This matches the parameterised GetDataSet with "=" for every value, then appends a checked
    ''' ORDER BY. Passing no parameters returns all rows sorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsPIC

        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Strings use "=" here as well, so the filter is exact for every column.
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If (asWhere.Count > 0) Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPIC

                    sdaDataAdapter.Fill(GetDataSetSort, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ' ***********************************************************************************************
    ' Routine:  GetDataSetLike
    ' 
    ' Purpose:  Return SQL query results in a DataSet.  All string fields use the LIKE comparison
    '           (fldCode = "A" and name = "B" becomes WHERE fldCode LIKE "A" AND fldName LIKE "B").
    '           All other field types use the = comparison.  All fields (columns) are returned.  
    '           The underlying table is called "PIC".
    ' 
    ' Inputs:   scConnection    - pointer to open SqlConnection
    '           stTransaction   - pointer to SQL transaction
    '           aspParams       - variable-length list of SqlParameters.  These are sql fields
    '                             and their value used to query for specific records.
    ' 
    ' Returns:  Pointer to a DataSet
    ' ***********************************************************************************************
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsPIC

        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Values that are Nothing or DBNull are not Strings and take the "=" branch.
                If Not (TypeOf spParam.Value Is String) Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                End If
            Next

            If (asWhere.Count > 0) Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsPIC

                    sdaDataAdapter.Fill(GetDataSetLike, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' This matches GetDataSetLike, so strings use LIKE and other values use "=", then a checked
    ''' ORDER BY is appended.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsPIC

        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If Not (TypeOf spParam.Value Is String) Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE, and the sort applies to the whole table.
            If (asWhere.Count > 0) Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsPIC

                    sdaDataAdapter.Fill(GetDataSetLikeSort, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ' ***********************************************************************************************
    ' Routine:  GetDataSet
    ' 
    ' Purpose:  Return SQL query results in a DataSet.  Since the DataSet returned has only one table,
    '           all fields (columns) are returned.  The underlying table is called "PIC".
    ' 
    ' Inputs:   scConnection        - pointer to open SqlConnection
    '           stTransaction       - pointer to SQL transaction
    '           Optional WHERE field values (only a single parameter is defined since this routine 
    '              generally returns only one record even though it may return a table)
    ' 
    ' Returns:  Pointer to a DataSet
    ' ***********************************************************************************************
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal strfldPICCode As String) As clsDsPIC


        Try
            Dim strSql As String

            ' This gives the same result as GetRecord with a code, using an exact comparison.
            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC] WHERE " & _
                    "[fldPICCode] = @fldPICCode"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPIC

                    sdaDataAdapter.Fill(GetDataSet, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function


    ' ***********************************************************************************************
    ' Routine:  GetRecord
    ' 
    ' Purpose:  Return SQL query results in a DataSet.  Since the DataSet returned has only one table,
    '           all fields (columns) are returned.  The underlying table is called "PIC".
    ' 
    ' Inputs:   scConnection        - pointer to open SqlConnection
    '           stTransaction       - pointer to SQL transaction
    '           Optional WHERE field values (only a single parameter is defined since this routine 
    '              generally returns only one record even though it may return a table)
    ' 
    ' Returns:  Pointer to a DataSet
    ' ***********************************************************************************************
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal strfldPICCode As String) As clsDsPIC


        Try
            Dim strSql As String

            ' A code that matches nothing still returns a DataSet, with its "PIC" table holding
            ' zero rows. Callers must check the row count rather than test for Nothing.
            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC] WHERE " & _
                    "[fldPICCode] = @fldPICCode"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsPIC

                    sdaDataAdapter.Fill(GetRecord, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetRecord: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' This GetRecord overload compares every parameter with "=", strings included. It can return
    ''' several rows if the parameters do not identify one record, and all rows if none are passed.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsPIC

        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name comes from the parameter name, so a parameter must be named
                ' after a [PIC] column or the query fails and is wrapped below.
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If (asWhere.Count > 0) Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsPIC

                    sdaDataAdapter.Fill(GetRecord, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetRecord: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

    ' ***********************************************************************************************
    ' Routine:  GetRecordLike
    ' 
    ' Purpose:  Get a record where all query parameters that are strings will be 
    '           matched with the LIKE comparison.  This (hopefully) 
    '           returns one record, but can be more if the search parameters are 
    '           loose.
    ' 
    ' Inputs:   scConnection    - pointer to open SqlConnection
    '           stTransaction   - pointer to SQL transaction
    '           aspParams       - variable-length list of SqlParameters.  These are sql fields
    '                             and their value used to query for specific records.
    ' 
    ' Returns:  Pointer to a DataSet
    ' ***********************************************************************************************
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal stTransaction As SqlClient.SqlTransaction, _
                    ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsPIC

        ' With loose patterns such as "%", every matching row is returned, not just one.
        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only String values switch to LIKE. Numbers, dates, Nothing and DBNull keep the
                ' "=" test.
                If Not (TypeOf spParam.Value Is String) Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                End If
            Next

            If (asWhere.Count > 0) Then
                ' Conditions are joined with AND, so each extra parameter can only narrow the
                ' result.
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsPIC

                    sdaDataAdapter.Fill(GetRecordLike, "PIC")
                End Using
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.GetRecord: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Function

	' *******************************************************************************************
	' Routine:  Fill
	' 
	' Purpose:  Fill a DataSet
	' 
	' Inputs:   dsDataSet   - DataSet to fill
	' 
	' *******************************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Try
			Dim strSql As String

			strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			' This routine opens its own connection from Connection.PcsConnectionString, so the
			' read takes no part in any caller's connection or transaction.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Rows are added to whatever dsDataSet already holds in "PIC". If that
						' table has no primary key, filling twice without clearing gives each row
						' twice. With a key, matching rows are updated instead.
						sdaDataAdapter.Fill(dsDataSet, "PIC")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

	End Sub

	' *******************************************************************************************
	' Routine:  FillSort
	' 
    ' Purpose:  Fill a DataSet after a user sort was selected
	' 
	' Inputs:   dsDataSet   - DataSet to fill
	'           strOrderBy  - ORDER BY clause defining sort
	' 
	' *******************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        ' The ORDER BY is checked while the SQL string is built, before any connection is opened,
        ' so a bad clause costs no round trip.
        Try
            Dim strSql As String

            strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]" & _
                        " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The same rule applies as in Fill: rows are added to the existing "PIC"
                        ' table, so it must be cleared first or the sorted rows follow any old
                        ' ones.
                        sdaDataAdapter.Fill(dsDataSet, "PIC")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
        End Try

    End Sub

	' *******************************************************************************************
	' Routine:  Fill
	' 
    ' Purpose:  Fill a DataSet when query parameters are supplied
	' 
	' Inputs:   dsDataSet   - DataSet to fill
    '           aspParams   - SqlParameters to query data
    ' 
    ' *******************************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim asWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			strSql = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each spParam In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Every value, strings included, is compared with "=". The column name is the
				' parameter name with '@' trimmed.
				asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If (asWhere.Count > 0) Then
				strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			' The WHERE text is finished before the connection opens, so a parameter missing its
			' '@' throws without touching the database.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Filtered rows are added to any rows already in dsDataSet's "PIC" table,
						' so a table filled earlier keeps its old rows next to the new ones.
						sdaDataAdapter.Fill(dsDataSet, "PIC")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

	End Sub

    ' *******************************************************************************************
    ' Routine:  CheckOrderBy
    ' 
    ' Purpose:  Make sure an ORDER BY clause holds only column names, brackets, commas,
    '           periods, spaces and sort keywords before it is added to a query
    ' 
    ' Inputs:   strOrderBy  - ORDER BY clause defining sort
    ' 
    ' Returns:  The unchanged ORDER BY clause
    ' *******************************************************************************************
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' Nothing skips the character check and leaves the rows unsorted. An empty string has no
        ' characters, so it passes and leaves the rows unsorted too.
        If strOrderBy IsNot Nothing Then
            For Each chChar As Char In strOrderBy
                ' Only letters, digits, underscore, square brackets, comma, space and period pass.
                ' Column names, bracketed or qualified names and ASC/DESC are accepted, while
                ' quotes, semicolons, hyphens, parentheses and tabs throw. For example
                ' "[fldPICName] DESC, fldPICCode" passes, and "fldPICName;" fails at the
                ' semicolon. Char.IsLetterOrDigit also accepts non-ASCII letters and digits.
                If Not (Char.IsLetterOrDigit(chChar) OrElse "_[], .".IndexOf(chChar) >= 0) Then
                    Throw New ApplicationException("Invalid character in ORDER BY clause: " & strOrderBy)
                End If
            Next
            ' The clause must also be a comma-separated list of column names, each optionally
            ' followed by ASC or DESC, so no further word can follow a name.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        End If

        ' The clause is returned exactly as given, not trimmed or rebuilt, so whatever passed the
        ' check is pasted into the query text.
        Return OrderByTerm(strOrderBy)

    End Function


End Class    ' clsDbPIC
