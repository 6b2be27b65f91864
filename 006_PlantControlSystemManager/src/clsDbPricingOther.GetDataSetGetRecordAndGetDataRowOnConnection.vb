Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPricingOther
#Region "Selects"
    ''' <summary>
    ''' Selects rows matching every parameter with equality, sorted by strOrderBy, on a connection
    ''' of its own. strOrderBy is added as SQL text, not as a parameter. It must be a valid sort
    ''' list, such as "[fldPricingOtherDescription] DESC". An empty value leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstrWhereConditions As New List(Of String)
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"
            'Build the WHERE statement based on the given parameters
            For Each aspParam In aspParams
                'Throw an error if the prefix @ was not given
                If (Not aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)

                ' The parameter name doubles as the column name. For example, "@fldSpecieCode"
                ' becomes "[fldSpecieCode] = @fldSpecieCode". Trim strips '@' from both ends, so
                ' the name must match a column exactly once it is stripped.
                lstrWhereConditions.Add( _
                     "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next
            ' With no parameters no WHERE is added, and every row of the table is returned. Two
            ' parameters give "WHERE [a] = @a AND [b] = @b".
            If lstrWhereConditions.Count > 0 Then
                strSQL += " WHERE " + Join(lstrWhereConditions.ToArray, " AND ")
            End If
            'Append the order by statement
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

            'Open a database connection
            Using scnDatabase As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection string is read on every call, and the connection lives only for
                ' this call.
                scnDatabase.Open()
                'Build the command object
                Using scmSelect As New SqlCommand(strSQL, scnDatabase)
                    ' Thirty seconds. A slower query throws, and the error is wrapped below like
                    ' any other failure.
                    scmSelect.CommandTimeout = 30
                    ' The caller's parameter objects are attached as they are, not copied. A
                    ' SqlParameter can belong to only one parameter collection, so each call needs
                    ' fresh parameter objects. The same name given twice declares the variable
                    ' twice, and the server rejects the query.
                    scmSelect.Parameters.AddRange(aspParams)
                    'Load the data
                    Using sdaTable As New SqlDataAdapter(scmSelect)
                        GetDataSetSort = New clsDsPricingOther
                        ' Rows go into the typed table named "PricingOther". No match gives an
                        ' empty table, not Nothing.
                        sdaTable.Fill(GetDataSetSort, "PricingOther")
                    End Using
                End Using
                ' If an exception is thrown this line is skipped, and the Using block's Dispose
                ' still closes the connection.
                scnDatabase.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' This is caught before the general handler so a thread abort passes through
            ' unwrapped.
            Throw
        Catch exp As System.Exception
            ' Every other failure is rethrown with the table name, and the original is kept as the
            ' inner exception. This includes a missing '@', bad sort text and a timeout.
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSetSort without ORDER BY, except that string values are matched with LIKE. Row
    ''' order is whatever the server returns.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike( _
         ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstrWhereConditions As New List(Of String)
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"
            'Build the WHERE statement based on the given parameters
            For Each aspParam In aspParams
                'Throw an error if the prefix @ was not given
                If (Not aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)

                ' String values use LIKE, so the caller supplies any wildcards. For example, "AB%"
                ' on @fldPricingOtherCode matches every code starting with AB. A value with no
                ' wildcard matches much as equality would.
                If TypeOf aspParam.Value Is String Then
                    lstrWhereConditions.Add( _
                         "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                Else
                    ' Non-string values, including DBNull.Value, use equality. "= @x" with a null
                    ' value matches no row.
                    lstrWhereConditions.Add( _
                         "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
                End If
            Next
            If lstrWhereConditions.Count > 0 Then
                strSQL += " WHERE " + Join(lstrWhereConditions.ToArray, " AND ")
            End If

            'Open a database connection
            Using scnDatabase As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnDatabase.Open()
                'Build the command object
                Using scmSelect As New SqlCommand(strSQL, scnDatabase)
                    scmSelect.CommandTimeout = 30
                    scmSelect.Parameters.AddRange(aspParams)
                    'Load the data
                    Using sdaTable As New SqlDataAdapter(scmSelect)
                        GetDataSetLike = New clsDsPricingOther
                        sdaTable.Fill(GetDataSetLike, "PricingOther")
                    End Using
                End Using
                scnDatabase.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE rules of GetDataSetLike with the ORDER BY rules of GetDataSetSort.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstrWhereConditions As New List(Of String)
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"
            'Build the WHERE statement based on the given parameters
            For Each aspParam In aspParams
                'Throw an error if the prefix @ was not given
                If (Not aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)

                If TypeOf aspParam.Value Is String Then
                    lstrWhereConditions.Add( _
                         "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                Else
                    lstrWhereConditions.Add( _
                         "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
                End If
            Next
            If lstrWhereConditions.Count > 0 Then
                strSQL += " WHERE " + Join(lstrWhereConditions.ToArray, " AND ")
            End If
            'Append the order by statement
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

            'Open a database connection
            Using scnDatabase As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnDatabase.Open()
                'Build the command object
                Using scmSelect As New SqlCommand(strSQL, scnDatabase)
                    scmSelect.CommandTimeout = 30
                    scmSelect.Parameters.AddRange(aspParams)
                    'Load the data
                    Using sdaTable As New SqlDataAdapter(scmSelect)
                        GetDataSetLikeSort = New clsDsPricingOther
                        sdaTable.Fill(GetDataSetLikeSort, "PricingOther")
                    End Using
                End Using
                scnDatabase.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Selects by code on a connection of its own. The result is a data set, so any number of rows
    ''' with that code all come back.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal strfldPricingOtherCode As String) As clsDsPricingOther
        Try
            Dim strSQL As String
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"
            'Open a database connection
            Using scnDatabase As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnDatabase.Open()
                'Build the command object
                Using scmSelect As New SqlCommand(strSQL, scnDatabase)
                    scmSelect.CommandTimeout = 30
                    ' A Nothing code leaves the parameter without a value. The query then fails,
                    ' and the error is wrapped below.
                    scmSelect.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                    'Load the data
                    Using sdaTable As New SqlDataAdapter(scmSelect)
                        GetDataSet = New clsDsPricingOther
                        sdaTable.Fill(GetDataSet, "PricingOther")
                    End Using
                End Using
                scnDatabase.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataSet(code), with strOrderBy added as SQL text after the WHERE clause.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, _
         ByVal strfldPricingOtherCode As String) As clsDsPricingOther
        Try
            Dim strSQL As String
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode ORDER BY " + OrderByTerm(strOrderBy)
            'Open a database connection
            Using scnDatabase As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnDatabase.Open()
                'Build the command object
                Using scmSelect As New SqlCommand(strSQL, scnDatabase)
                    scmSelect.CommandTimeout = 30
                    ' The code is the only parameter. The sort text is part of the statement
                    ' itself.
                    scmSelect.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                    'Load the data
                    Using sdaTable As New SqlDataAdapter(scmSelect)
                        GetDataSetSort = New clsDsPricingOther
                        sdaTable.Fill(GetDataSetSort, "PricingOther")
                    End Using
                End Using
                scnDatabase.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(code) and returns the whole data set, not a single row.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal strfldPricingOtherCode As String) As clsDsPricingOther
        Try
            Dim strSQL As String
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"
            'Open a database connection
            Using scnDatabase As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnDatabase.Open()
                'Build the command object
                Using scmSelect As New SqlCommand(strSQL, scnDatabase)
                    scmSelect.CommandTimeout = 30
                    scmSelect.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                    'Load the data
                    Using sdaTable As New SqlDataAdapter(scmSelect)
                        GetRecord = New clsDsPricingOther
                        sdaTable.Fill(GetRecord, "PricingOther")
                    End Using
                End Using
                scnDatabase.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetRecord: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet with parameters, without ordering. Every matching row is
    ''' returned.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstrWhereConditions As New List(Of String)
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"
            'Build the WHERE statement based on the given parameters
            For Each aspParam In aspParams
                'Throw an error if the prefix @ was not given
                If (Not aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)

                lstrWhereConditions.Add( _
                     "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next
            If lstrWhereConditions.Count > 0 Then
                strSQL += " WHERE " + Join(lstrWhereConditions.ToArray, " AND ")
            End If

            'Open a database connection
            Using scnDatabase As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnDatabase.Open()
                'Build the command object
                Using scmSelect As New SqlCommand(strSQL, scnDatabase)
                    scmSelect.CommandTimeout = 30
                    scmSelect.Parameters.AddRange(aspParams)
                    'Load the data
                    Using sdaTable As New SqlDataAdapter(scmSelect)
                        GetRecord = New clsDsPricingOther
                        sdaTable.Fill(GetRecord, "PricingOther")
                    End Using
                End Using
                scnDatabase.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetRecord: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataSetLike. String values use LIKE, and other values use equality.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike( _
         ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOther
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstrWhereConditions As New List(Of String)
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"
            'Build the WHERE statement based on the given parameters
            For Each aspParam In aspParams
                'Throw an error if the prefix @ was not given
                If (Not aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)

                If TypeOf aspParam.Value Is String Then
                    lstrWhereConditions.Add( _
                         "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                Else
                    lstrWhereConditions.Add( _
                         "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
                End If
            Next
            If lstrWhereConditions.Count > 0 Then
                strSQL += " WHERE " + Join(lstrWhereConditions.ToArray, " AND ")
            End If

            'Open a database connection
            Using scnDatabase As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnDatabase.Open()
                'Build the command object
                Using scmSelect As New SqlCommand(strSQL, scnDatabase)
                    scmSelect.CommandTimeout = 30
                    scmSelect.Parameters.AddRange(aspParams)
                    'Load the data
                    Using sdaTable As New SqlDataAdapter(scmSelect)
                        GetRecordLike = New clsDsPricingOther
                        sdaTable.Fill(GetRecordLike, "PricingOther")
                    End Using
                End Using
                scnDatabase.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetRecord: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' Returns a data row based on a command object.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <remarks>Returns Nothing if no row is found.</remarks>
    Friend Shared Overloads Function GetDataRow( _
             ByVal scConnection As SqlConnection) As clsDrPricingOther
        ' The caller owns scConnection, and this method neither opens nor closes it. If the
        ' connection is closed, Fill opens it for the read and closes it again. If it is open, it
        ' stays open.
        Try
            Dim strSQL As String

            GetDataRow = Nothing
            'Build the select statement
            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"

            'Build the command object
            Using scmSelect As New SqlCommand(strSQL, scConnection)
                scmSelect.CommandTimeout = 30
                'Load the data
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    Using dtTable As New clsDtPricingOther
                        sdaTable.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first row is kept, and the query has no ORDER BY, so which
                            ' row comes first is not fixed. Over the whole table this is any one
                            ' row.
                            GetDataRow = CType(dtTable.Rows(0), clsDrPricingOther)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data row based on a command object and criteria provided with aspParams.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="aspParams">
    ''' Array of SQL parameters. Each parameter defines a WHERE statement
    ''' that the data has to match.
    ''' </param>
    ''' <remarks>
    ''' Example: clsDbPricingOther.GetDataRow(scConnection, SqlParameter("@Param1", varValue1), SqlParameter("@Param2", varValue2) _
    '''              , SqlParameter("@Param3", varValue3))
    ''' </remarks>
    Friend Shared Overloads Function GetDataRow( _
             ByVal scConnection As SqlConnection, _
             ByVal ParamArray aspParams() As SqlParameter) As clsDrPricingOther
        ' The WHERE clause is built by equality, as in GetDataSet. With no parameters it reads the
        ' whole table and keeps one row.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstrWhereConditions As New List(Of String)

            ' Nothing stays the result when no row matches.
            GetDataRow = Nothing
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"
            'Build the WHERE statement based on the given parameters
            For Each aspParam In aspParams
                'Throw an error if the prefix @ was not given
                If (Not aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)

                lstrWhereConditions.Add( _
                     "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next
            If lstrWhereConditions.Count > 0 Then
                strSQL += " WHERE " + Join(lstrWhereConditions.ToArray, " AND ")
            End If
            'Build the command object
            Using scmSelect As New SqlCommand(strSQL, scConnection)
                scmSelect.CommandTimeout = 30
                ' The parameter objects join this command's collection, so they cannot be passed
                ' again to another call.
                scmSelect.Parameters.AddRange(aspParams)
                'Load the data
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    Using dtTable As New clsDtPricingOther
                        sdaTable.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' When several rows match, the rest are dropped. Without an ORDER BY,
                            ' the one kept is not fixed.
                            GetDataRow = CType(dtTable.Rows(0), clsDrPricingOther)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
             "clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data row based on a command object and criteria provided with aspParams.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="aspParams">
    ''' Array of SQL parameters. Each parameter defines a WHERE statement
    ''' that the data has to match.
    ''' </param>
    ''' <remarks>
    ''' Example: clsDbPricingOther.GetDataRowLike(scConnection, SqlParameter("@Param1", varValue1), SqlParameter("@Param2", varValue2) _
    '''              , SqlParameter("@Param3", varValue3))
    ''' </remarks>
    Friend Shared Overloads Function GetDataRowLike( _
             ByVal scConnection As SqlConnection, _
             ByVal ParamArray aspParams() As SqlParameter) As clsDrPricingOther
        ' The first row matching the LIKE or equality rules of GetDataSetLike, or Nothing when no
        ' row matches.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstrWhereConditions As New List(Of String)

            GetDataRowLike = Nothing
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"
            'Build the WHERE statement based on the given parameters
            For Each aspParam In aspParams
                'Throw an error if the prefix @ was not given
                If (Not aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)

                ' The caller's wildcards in string values decide how wide the match is. Matching
                ' on a non-string column still uses equality.
                If TypeOf aspParam.Value Is String Then
                    lstrWhereConditions.Add( _
                         "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                Else
                    lstrWhereConditions.Add( _
                         "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
                End If
            Next
            If lstrWhereConditions.Count > 0 Then
                strSQL += " WHERE " + Join(lstrWhereConditions.ToArray, " AND ")
            End If
            'Build the command object
            Using scmSelect As New SqlCommand(strSQL, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)
                'Load the data
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    Using dtTable As New clsDtPricingOther
                        sdaTable.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtTable.Rows(0), clsDrPricingOther)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
             "clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <remarks>Returns Nothing if no row is found.</remarks>
    Friend Shared Overloads Function GetDataRow( _
             ByVal scConnection As SqlConnection, _
             ByVal strfldPricingOtherCode As String) As clsDrPricingOther
        ' Reads by code on the caller's connection. Only the first matching row is returned, and
        ' Nothing means the code is absent.
        Try
            Dim strSQL As String

            GetDataRow = Nothing
            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"
            'Build the command object
            Using scmSelect As New SqlCommand(strSQL, scConnection)
                scmSelect.CommandTimeout = 30
                ' A Nothing code leaves the parameter unset, and the error comes back wrapped.
                scmSelect.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                'Load the data
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    Using dtTable As New clsDtPricingOther
                        sdaTable.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDrPricingOther)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Returns a data table based on a command object.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    Friend Shared Overloads Function GetDataTable( _
             ByVal scConnection As SqlConnection) As clsDtPricingOther
        ' Reads the whole table on the caller's connection. Fill opens a closed connection and
        ' closes it again afterwards, and leaves an open connection open. No rows gives an empty
        ' table.
        Try
            Dim strSQL As String

            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"
            'Build the command object
            Using scmSelect As New SqlCommand(strSQL, scConnection)
                scmSelect.CommandTimeout = 30
                'Load the data
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    GetDataTable = New clsDtPricingOther
                    sdaTable.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function


    ''' <summary>
    ''' Whole table sorted by strOrderBy, which is added as SQL text. Unlike the other sorted
    ''' methods, the sort text comes before the connection in the argument list.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort( _
             ByVal strOrderBy As String, _
             ByVal scConnection As SqlConnection) As clsDtPricingOther
        Try
            Dim strSQL As String

            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]" + " ORDER BY " + OrderByTerm(strOrderBy)
            'Build the command object
            Using scmSelect As New SqlCommand(strSQL, scConnection)
                scmSelect.CommandTimeout = 30
                'Load the data
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    GetDataTableSort = New clsDtPricingOther
                    ' An empty sort list leaves the rows unsorted; an invalid one makes this Fill
                    ' fail, and the error is wrapped below.
                    sdaTable.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data table based on a command object and criteria provided with aspParams.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="aspParams">
    ''' Array of SQL parameters. Each parameter defines a WHERE statement
    ''' that the data has to match.
    ''' </param>
    ''' <remarks>
    ''' Example: clsDbPricingOther.GetDataTable(scConnection, SqlParameter("@Param1", varValue1), SqlParameter("@Param2", varValue2) _
    '''              , SqlParameter("@Param3", varValue3))
    ''' </remarks>
    Friend Shared Overloads Function GetDataTable( _
             ByVal scConnection As SqlConnection, _
             ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOther
        ' Every matching row, by equality, on the caller's connection. With no parameters, the
        ' whole table.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstrWhereConditions As New List(Of String)

            'Build the select statement
            strSQL = _
                 "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] FROM [PricingOther]"
            'Build the WHERE statement based on the given parameters
            For Each aspParam In aspParams
                'Throw an error if the prefix @ was not given
                If (Not aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)

                lstrWhereConditions.Add( _
                     "[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next
            If lstrWhereConditions.Count > 0 Then
                strSQL += " WHERE " + Join(lstrWhereConditions.ToArray, " AND ")
            End If
            'Build the command object
            Using scmSelect As New SqlCommand(strSQL, scConnection)
                scmSelect.CommandTimeout = 30
                ' Parameter objects are attached as they are, so pass new ones on each call.
                scmSelect.Parameters.AddRange(aspParams)
                'Load the data
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    GetDataTable = New clsDtPricingOther
                    sdaTable.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As System.Exception
            Throw New System.ApplicationException( _
                 "clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " + exp.Message, exp)
        End Try
    End Function

#End Region

End Class
