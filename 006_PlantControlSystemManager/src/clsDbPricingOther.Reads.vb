Partial Friend NotInheritable Class clsDbPricingOther
    ''' <summary>
    ''' This function creates a clsDrPricingOther object containing
    ''' the first row of data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will be Nothing. This function was designed to retrieve one row at a time.
    ''' If more than one row is retrieved, only the first row is returned.
    ''' </summary>
    ''' <returns>
    ''' Returns a clsDrPricingOther object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the row object because the row object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataRow() As clsDrPricingOther
        ' This stays Nothing when the query finds no row, and that is what the caller receives.
        Dim drData As clsDrPricingOther = Nothing

        Try
            Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    ' The value is in seconds. A query still running after 30 seconds raises a
                    ' SqlException, which the handler below wraps.
                    cmdData.CommandTimeout = 30

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        Using dtData As New clsDtPricingOther
                            adpData.Fill(dtData)
                            ' Only the first row is kept. This query has no WHERE and no ORDER BY,
                            ' so with several rows in the table, which one comes first is up to
                            ' SQL Server and can differ between calls.
                            If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                        End Using
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            ' An abort is passed on unchanged rather than wrapped, so code further up still sees a
            ' ThreadAbortException.
            Throw
        Catch Exception As Exception
            ' Any other failure is rethrown as an ApplicationException naming the method and
            ' table, with the original exception kept as InnerException. That includes opening the
            ' connection, a timeout, or an SQL error.
            Throw New ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' This function creates a clsDrPricingOther object containing
    ''' the first row of data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will be Nothing. This function was designed to retrieve one row at a time.
    ''' If more than one row is retrieved, only the first row is returned.
    ''' </summary>
    ''' <param name="aspParams">
    ''' A parameter array of SqlParameter objects containing the selection criteria
    ''' </param>
    ''' <returns>
    ''' Returns a clsDrPricingOther object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the row object because the row object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPricingOther
        ' Exact-match filter built from the parameter names. A call with no arguments resolves to
        ' the parameterless overload instead.
        Dim drData As clsDrPricingOther = Nothing

        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            For Each spParam In aspParams
                ' The name check runs before the connection opens. Because it is inside the Try,
                ' the caller sees it wrapped, e.g. "clsDbPricingOther.GetDataRow: Error retrieving
                ' data from table "PricingOther": Parameter name missing leading '@'. Parameter:
                ' fldSpecieCode".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name also serves as the column name: "@fldSpecieCode" produces
                ' "[fldSpecieCode] = @fldSpecieCode". A name that matches no column of
                ' PricingOther fails at execution with an invalid column error, which is then
                ' wrapped below.
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With an empty parameter array there is no WHERE clause and every row is read. With
            ' several parameters the conditions are joined by AND, so a row must satisfy all of
            ' them, e.g. "WHERE [fldSpecieCode] = @fldSpecieCode AND [fldPricingOtherActive] =
            ' @fldPricingOtherActive".
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30
                    ' Parameters bind by name to the placeholders built above, so their order in
                    ' the array does not matter. A SqlParameter can belong to only one parameter
                    ' collection. These stay attached to this command, so the same SqlParameter
                    ' objects cannot be passed to a second call.
                    cmdData.Parameters.AddRange(aspParams)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        Using dtData As New clsDtPricingOther
                            adpData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                        End Using
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' This function creates a clsDrPricingOther object containing
    ''' the first row of data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will be Nothing. This function was designed to retrieve one row at a time.
    ''' If more than one row is retrieved, only the first row is returned.
    ''' </summary>
    ''' <param name="aspParams">
    ''' A parameter array of SqlParameter objects containing the selection criteria
    ''' </param>
    ''' <returns>
    ''' Returns a clsDrPricingOther object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the row object because the row object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPricingOther
        ' Same as GetDataRow(ParamArray), except that String values are matched with LIKE. With
        ' wildcards, many rows may match, and only the first one comes back, in no fixed order.
        Dim drData As clsDrPricingOther = Nothing

        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value whose runtime type is String is compared with LIKE. Numbers,
                ' Booleans, DBNull and SqlString values use "=". The caller supplies any
                ' wildcards: "Kiln%" matches every value starting with Kiln, and a value with no %
                ' or _ behaves like an equality test. A % or _ inside the value always acts as a
                ' wildcard, never as a literal character.
                If TypeOf (spParam.Value) Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddRange(aspParams)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        Using dtData As New clsDtPricingOther
                            adpData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                        End Using
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' This function creates a clsDrPricingOther object containing
    ''' the first row of data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will be Nothing. This function was designed to retrieve one row at a time.
    ''' If more than one row is retrieved, only the first row is returned.
    ''' </summary>
    ''' <param name="strfldPricingOtherCode">
    ''' A String value containing the PricingOtherCode used in the WHERE clause to match rows
    ''' in the table to be supplied to the data table object.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDrPricingOther object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the row object because the row object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataRow(ByVal strfldPricingOtherCode As String) As clsDrPricingOther
        ' Lookup by code. A single String argument selects this overload over the ParamArray one,
        ' and the result is Nothing when no row has that code.
        Dim drData As clsDrPricingOther = Nothing

        Try
            Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30

                    ' AddWithValue infers NVarChar from the String argument. Passing Nothing
                    ' leaves the parameter without a value, so the query fails with a SqlException
                    ' and the wrapped ApplicationException is thrown instead of returning Nothing.
                    cmdData.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        Using dtData As New clsDtPricingOther
                            adpData.Fill(dtData)
                            ' If the code is not unique in the table, the extra rows are dropped
                            ' and which one is kept is not fixed.
                            If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                        End Using
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' This function creates a clsDtPricingOther data table object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <returns>
    ''' Returns a clsDtPricingOther data table object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataTable() As clsDtPricingOther
        ' Reads every row of PricingOther, unsorted. When the table is empty, the result is an
        ' empty clsDtPricingOther, never Nothing.
        Try
            Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        ' The function name acts as the result variable. If Fill throws, the
                        ' exception leaves the method and no partly filled table is returned.
                        GetDataTable = New clsDtPricingOther
                        adpData.Fill(GetDataTable)
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDtPricingOther data table object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A String value containing the list of columns used to sort the data rows.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPricingOther data table object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPricingOther
        ' Same as GetDataTable(), with rows in the order given by strOrderBy, e.g.
        ' "fldPricingOtherDescription DESC".
        Try
            ' The sort list is checked and then pasted into the SQL text, because ORDER BY column
            ' names cannot be passed as SqlParameter values.
            Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] ORDER BY " & SafeOrderBy(strOrderBy)

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataTableSort = New clsDtPricingOther
                        adpData.Fill(GetDataTableSort)
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDtPricingOther data table object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <param name="aspParams">
    ''' A parameter array of SqlParameter objects containing the selection criteria
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPricingOther data table object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricingOther
        ' Every row matching all parameters by equality. With no arguments the parameterless
        ' overload is chosen instead.
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddRange(aspParams)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataTable = New clsDtPricingOther
                        adpData.Fill(GetDataTable)
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDtPricingOther data table object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A String variable the list of columns used to sort the data rows.
    ''' </param>
    ''' <param name="aspParams">
    ''' A parameter array of SqlParameter objects containing the selection criteria
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPricingOther data table object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricingOther
        ' A sort string followed by SqlParameter objects lands here. The filter is built exactly
        ' as in GetDataTable(ParamArray), then the sort is applied.
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' ORDER BY must follow the WHERE clause, so it is appended only after the filter text
            ' is complete.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddRange(aspParams)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataTableSort = New clsDtPricingOther
                        adpData.Fill(GetDataTableSort)
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDtPricingOther data table object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <param name="aspParams">
    ''' A parameter array of SqlParameter objects containing the selection criteria
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPricingOther data table object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricingOther
        ' Same filtering rule as GetDataRowLike, but every matching row is returned. An empty
        ' array reads the whole table.
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddRange(aspParams)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataTableLike = New clsDtPricingOther
                        adpData.Fill(GetDataTableLike)
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDtPricingOther data table object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A String variable the list of columns used to sort the data rows.
    ''' </param>
    ''' <param name="aspParams">
    ''' A parameter array of SqlParameter objects containing the selection criteria
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPricingOther data table object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricingOther
        ' Pattern filter as in GetDataTableLike, then sorted by the checked sort list.
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' As in GetDataTableSort, the sort goes after the WHERE clause, which here may mix
            ' LIKE and "=" conditions.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddRange(aspParams)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataTableLikeSort = New clsDtPricingOther
                        adpData.Fill(GetDataTableLikeSort)
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDtPricingOther data table object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <param name="strfldPricingOtherCode">
    ''' A String value containing the PricingOtherCode used in the WHERE clause to match rows
    ''' in the table to be supplied to the data table object.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPricingOther data table object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataTable(ByVal strfldPricingOtherCode As String) As clsDtPricingOther
        ' All rows sharing the code. The result is an empty table, not Nothing, when none match.
        Try
            Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30

                    ' The Nothing rule from GetDataRow(String) applies here too: a missing code
                    ' makes the query fail rather than return an empty table.
                    cmdData.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataTable = New clsDtPricingOther
                        adpData.Fill(GetDataTable)
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDtPricingOther data table object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A String value containing the list of columns used to sort the data rows.
    ''' </param>
    ''' <param name="strfldPricingOtherCode">
    ''' A String value containing the PricingOtherCode used in the WHERE clause to match rows
    ''' in the table to be supplied to the data table object.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPricingOther data table object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldPricingOtherCode As String) As clsDtPricingOther
        ' A call with two String arguments resolves to this overload, not to the ParamArray one.
        ' The first String is the sort list and the second is the code. Swapping them sends the
        ' code through the sort check, which then throws.
        Try
            Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode ORDER BY " & SafeOrderBy(strOrderBy)

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30

                    ' The sort list has already been checked when the SQL text was built, so a bad
                    ' sort fails before this parameter is added.
                    cmdData.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataTableSort = New clsDtPricingOther
                        adpData.Fill(GetDataTableSort)
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDsPricingOther data set object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <returns>
    ''' Returns a clsDsPricingOther data set object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataSet() As clsDsPricingOther
        ' Whole table loaded into a clsDsPricingOther. No rows gives a data set whose PricingOther
        ' table is empty.
        Try
            Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataSet = New clsDsPricingOther
                        ' Rows go into the table named "PricingOther" inside the data set. If
                        ' clsDsPricingOther defines no table by that name, Fill creates one.
                        adpData.Fill(GetDataSet, "PricingOther")
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDsPricingOther data set object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A String value containing the list of columns used to sort the data rows.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDsPricingOther data set object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPricingOther
        ' Whole table, sorted by the checked sort list, loaded into the data set.
        Try
            Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] ORDER BY " & SafeOrderBy(strOrderBy)

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataSetSort = New clsDsPricingOther
                        adpData.Fill(GetDataSetSort, "PricingOther")
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' This function creates a clsDsPricingOther data set object containing
    ''' the data retrieved from a SELECT query. If no rows are returned the object
    ''' returned will contain no rows.
    ''' </summary>
    ''' <param name="aspParams">
    ''' A parameter array of SqlParameter objects containing the selection criteria
    ''' </param>
    ''' <returns>
    ''' Returns a clsDsPricingOther data set object
    ''' </returns>
    ''' <remarks>
    ''' This function assumes that the database connection string used to create the data
    ''' object will remain valid for the table object because the table object connects to the
    ''' database during every CRUD method call.
    ''' </remarks>
    ''' <history>
    ''' 	Friday, August 12, 2016	Created
    ''' </history>
    Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPricingOther
        ' Exact-match filter as in GetDataTable(ParamArray), with the result loaded into the data
        ' set.
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using acnData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                acnData.Open()

                Using cmdData As New SqlClient.SqlCommand(strSQL, acnData)
                    cmdData.CommandTimeout = 30
                    cmdData.Parameters.AddRange(aspParams)

                    Using adpData As New SqlClient.SqlDataAdapter(cmdData)
                        GetDataSet = New clsDsPricingOther
                        adpData.Fill(GetDataSet, "PricingOther")
                    End Using
                End Using

                acnData.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException
            Throw
        Catch Exception As Exception
            Throw New ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & Exception.Message, Exception)
        End Try
    End Function

    ''' <summary>
    ''' Checks that a sort list holds only column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Each sort item is a bracketed name or a bare word. It may have dotted parts and may be
        ' followed by ASC or DESC, and items are separated by commas with any whitespace around
        ' them. For example "[fldSpecieCode] DESC, fldPricingOtherCode" passes, but anything
        ' holding a semicolon, a parenthesis, a quote or a comment marker fails. A bracketed name
        ' may not contain a closing bracket.
        Const strItem As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' Nothing and the empty string both fail, because the pattern needs at least one item.
        ' IgnoreCase lets "asc" or "Desc" through. The text is only checked, not parsed, so
        ' whether each name is a real column is left to SQL Server when the query runs.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strItem & "\s*(,\s*" & strItem & "\s*)*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Every caller calls this inside its Try while building the SQL text, before any
            ' connection is opened. The caller therefore sees this message wrapped in the calling
            ' method's ApplicationException.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' The input comes back exactly as given, including any leading or trailing whitespace.
        Return strOrderBy
    End Function

End Class
