#If Not ExcludeDatatier Then
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevelDetails

    ''' <summary>
    ''' Gets a DataTable containing all data in the database table.
    ''' </summary>
    ''' <param name="scConnection">The already open SqlClient.SqlConnection object to use</param>
    ''' <returns>A DataTable populated with the results of the Select statement</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtSecurityLevelDetails
        ' Returns every row of SecurityLevelDetails, unsorted, as a typed table.
        Dim dtResults As clsRalbetoDtSecurityLevelDetails

        ' Working variables
        Dim strSql As String

        Try
            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The command gives up after 15 seconds instead of the default 30. A timeout
                ' reaches the caller as an ApplicationException through the general Catch.
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New clsRalbetoDtSecurityLevelDetails()
                    ' Fill opens a closed connection and closes it again afterwards; a connection
                    ' that is already open is left open. A query that matches nothing returns an
                    ' empty table, not an error.
                    sdaAdapter.Fill(dtResults)
                End Using
            End Using
            Return dtResults
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            ' Every DataTable method uses the "GetDataTable" prefix and every DataSet method uses
            ' "GetDataSet", so the prefix does not identify the overload. The original error is
            ' kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Exact-match filter in which each parameter name selects its column. The parameters end up
    ''' owned by this call's command.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSecurityLevelDetails

        ' This method uses ADO.NET Parameters to secure the application from SQL Injection
        ' If the where clause specifies one value for each parameter and joins them all with AND. 
        ' e.g. "[Column1] = @Column1" 
        ' or "[Column1] = @Column1 AND [Column2] = @Column2" 

        Dim dtResults As clsRalbetoDtSecurityLevelDetails

        ' Working variables
        Dim strSql As String
        Dim aobjParams As New List(Of String)
        Dim spParam As SqlParameter

        Try

            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

            ' Build where clause
            For Each spParam In aspParams
                ' Valid input should be @ param - in param we replace @ with ''
                If spParam.ParameterName.StartsWith("@") Then
                    ' The column is the parameter name with '@' trimmed from both ends, so
                    ' "@SecurityLevelForm" yields "[SecurityLevelForm] = @SecurityLevelForm". A
                    ' name that is not a column fails on the server. A DBNull.Value gives a
                    ' comparison with NULL, which matches no rows while ANSI_NULLS is on.
                    aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Else
                    ' This exception is caught by the general Catch below and wrapped again.
                    ' Callers see an ApplicationException with the method prefix, and this message
                    ' is in the InnerException. A sort rejected by CheckOrderBy is wrapped the
                    ' same way.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam

            ' Add the where to the sql
            If aobjParams.Count > 0 Then
                ' With no parameters no WHERE is added, and every row is returned. Conditions are
                ' joined with AND in the order the parameters were given.
                strSql &= " WHERE " & Join(aobjParams.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' AddRange attaches the caller's own SqlParameter objects, and they stay attached
                ' to this command's collection. Passing the same objects to a second call raises
                ' an ArgumentException, which is wrapped by the Catch below. Build new parameters
                ' for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New clsRalbetoDtSecurityLevelDetails()
                    sdaAdapter.Fill(dtResults)
                End Using
            End Using
            Return dtResults

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Same as the ParamArray GetDataTable, but String values are matched with LIKE.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSecurityLevelDetails

        ' This method uses ADO.NET Parameters to secure the application from SQL Injection
        ' If the where clause specifies one value for each parameter and joins them all with AND. 
        ' e.g. "[Column1] = @Column1" 
        ' or "[Column1] = @Column1 AND [Column2] = @Column2" 
        ' "LIKE" is used if the value is a string

        Dim dtResults As clsRalbetoDtSecurityLevelDetails

        ' Working variables
        Dim strSql As String
        Dim aobjParams As New List(Of String)
        Dim spParam As SqlParameter

        Try

            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

            ' Build where clause
            For Each spParam In aspParams
                ' Valid input should be @ param - in param we replace @ with ''
                If spParam.ParameterName.StartsWith("@") Then
                    ' If the parameter is a string use LIKE
                    If TypeOf spParam.Value Is String Then
                        ' The server treats % and _ in the value as wildcards. A value without
                        ' them compares like "=". Example: "frm%" matches every form whose name
                        ' starts with "frm".
                        aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Values that are not a String, including Nothing and DBNull, keep "=", so
                        ' numeric IDs never go through LIKE.
                        aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam

            ' Add the where to the sql
            If aobjParams.Count > 0 Then
                strSql &= " WHERE " & Join(aobjParams.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New clsRalbetoDtSecurityLevelDetails()
                    sdaAdapter.Fill(dtResults)
                End Using
            End Using
            Return dtResults

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function


    'This method takes data from all fields in the table.  It does not take BLOB fields into consideration.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal intSecurityLevelID As Integer, _
            ByVal strSecurityLevelForm As String, _
            ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDtSecurityLevelDetails

        ' Returns only rows that equal all three arguments. No wildcards apply here.
        Dim dtResults As clsRalbetoDtSecurityLevelDetails

        ' Working variables
        Dim strSql As String

        Try
            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] " & _
                   "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' AddWithValue types String arguments as NVarChar. A Nothing string leaves the
                ' parameter without a value, and the server rejects the query because the
                ' parameter was not supplied.
                scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New clsRalbetoDtSecurityLevelDetails()
                    sdaAdapter.Fill(dtResults)
                End Using
            End Using
            Return dtResults
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function


    'This method takes data from all fields in the table.  It does not take BLOB fields into consideration.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal intSecurityLevelID As Integer, _
            ByVal strSecurityLevelForm As String, _
            ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDtSecurityLevelDetails

        ' Same exact match on all three columns as the four-argument GetDataTable, sorted by
        ' strOrderBy once it passes CheckOrderBy.
        Dim dtResults As clsRalbetoDtSecurityLevelDetails

        ' Working variables
        Dim strSql As String

        Try
            ' The sort text is appended after the WHERE clause only once CheckOrderBy has accepted
            ' it.
            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] " & _
                   "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New clsRalbetoDtSecurityLevelDetails()
                    sdaAdapter.Fill(dtResults)
                End Using
            End Using
            Return dtResults
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a DataSet containing all data in the database table.
    ''' </summary>
    ''' <param name="scConnection">The already open SqlClient.SqlConnection object to use</param>
    ''' <returns>A DataSet populated with the results of the Select statement</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsSecurityLevelDetails
        ' Returns every row, unsorted, in the data set's SecurityLevelDetails table.
        Dim dsResults As clsRalbetoDsSecurityLevelDetails

        ' Working variables
        Dim strSql As String

        Try
            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New clsRalbetoDsSecurityLevelDetails()
                    ' Rows go into the data set's table named "SecurityLevelDetails". Fill adds a
                    ' table by that name if the data set has none.
                    sdaAdapter.Fill(dsResults, "SecurityLevelDetails")
                End Using
            End Using
            Return dsResults
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Gets a DataSet containing all data in the database table.
    ''' </summary>
    ''' <param name="scConnection">The already open SqlClient.SqlConnection object to use</param>
    ''' <returns>A DataSet populated with the results of the Select statement</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsSecurityLevelDetails
        ' Returns every row in the data set, sorted. strOrderBy must pass CheckOrderBy.
        Dim dsResults As clsRalbetoDsSecurityLevelDetails

        ' Working variables
        Dim strSql As String

        Try
            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New clsRalbetoDsSecurityLevelDetails()
                    sdaAdapter.Fill(dsResults, "SecurityLevelDetails")
                End Using
            End Using
            Return dsResults
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function

    ' Only column names of the table, each optionally followed by ASC or DESC, are allowed in the sort
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' This list must name the columns in the SELECT. A column added to the table cannot be
        ' sorted on until it is added here.
        Dim astrColumns() As String = {"SecurityLevelID", "SecurityLevelForm", "SecurityLevelFieldsEnabled"}
        Dim strPart As String
        Dim astrWords() As String
        Dim strColumn As String

        ' An empty string or Nothing gives a single empty part, and a trailing or doubled comma
        ' gives an empty part; each fails the word count check. Example: "SecurityLevelForm DESC,
        ' [SecurityLevelID]" gives two parts that both pass, while "SecurityLevelForm," throws.
        For Each strPart In Split(strOrderBy, ",")
            ' Only spaces separate words. A tab stays inside a word, so the column lookup rejects
            ' it.
            astrWords = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' Each part holds a column and at most one direction. A third word, as in
            ' "SecurityLevelID DESC X", is rejected.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strColumn = astrWords(0)
            ' Brackets are stripped only for the lookup. "[]" has length 2, is left as is and
            ' fails the lookup.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' The lookup ignores case, so "securitylevelid" is accepted and is sent to the server
            ' as typed.
            If Not astrColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The direction check also ignores case, so "desc" and "Asc" pass.
            If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next strPart

        ' The caller's text is returned unchanged, not rebuilt, so brackets, case and spacing pass
        ' into the ORDER BY exactly as given. Every comma-separated part has already passed the
        ' checks above.
        Return strOrderBy
    End Function

#Region " ADO.NET Parameter Add Datatier Methods "

    ''' <summary>
    ''' Returns every row as a typed table, sorted. strOrderBy must pass CheckOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtSecurityLevelDetails
        Dim dtResults As clsRalbetoDtSecurityLevelDetails

        ' Working variables
        Dim strSql As String

        Try
            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New clsRalbetoDtSecurityLevelDetails()
                    sdaAdapter.Fill(dtResults)
                End Using
            End Using
            Return dtResults
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Exact-match filter plus sort. The parameter rules follow the ParamArray GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSecurityLevelDetails

        ' This method uses ADO.NET Parameters to secure the application from SQL Injection
        ' If the where clause specifies one value for each parameter and joins them all with AND. 
        ' e.g. "[Column1] = @Column1" 
        ' or "[Column1] = @Column1 AND [Column2] = @Column2" 

        Dim dtResults As clsRalbetoDtSecurityLevelDetails

        ' Working variables
        Dim strSql As String
        Dim aobjParams As New List(Of String)
        Dim spParam As SqlParameter

        Try

            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

            ' Build where clause
            For Each spParam In aspParams
                ' Valid input should be @ param - in param we replace @ with ''
                If spParam.ParameterName.StartsWith("@") Then
                    aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam

            ' Add the where to the sql
            If aobjParams.Count > 0 Then
                strSql &= " WHERE " & Join(aobjParams.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause. CheckOrderBy runs before the command is
            ' created, so an invalid sort throws before the server is reached.
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New clsRalbetoDtSecurityLevelDetails()
                    sdaAdapter.Fill(dtResults)
                End Using
            End Using
            Return dtResults

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Gets a DataSet containing selected data in the database table.
    ''' </summary>
    ''' <param name="scConnection">The already open SqlClient.SqlConnection object to use</param>
    ''' <returns>A DataSet populated with the results of the Select statement</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails

        ' This method uses ADO.NET Parameters to secure the application from SQL Injection
        ' If the where clause specifies one value for each parameter and joins them all with AND. 
        ' e.g. "[Column1] = @Column1" 
        ' or "[Column1] = @Column1 AND [Column2] = @Column2" 

        Dim dsResults As clsRalbetoDsSecurityLevelDetails

        ' Working variables
        Dim strSql As String
        Dim aobjParams As New List(Of String)
        Dim spParam As SqlParameter

        Try

            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

            ' Build where clause
            For Each spParam In aspParams
                ' Valid input should be @ param - in param we replace @ with ''
                If spParam.ParameterName.StartsWith("@") Then
                    aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam

            ' Add the where to the sql
            If aobjParams.Count > 0 Then
                strSql &= " WHERE " & Join(aobjParams.ToArray, " AND ")
            End If

            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New clsRalbetoDsSecurityLevelDetails()
                    sdaAdapter.Fill(dsResults, "SecurityLevelDetails")
                End Using
            End Using
            Return dsResults

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE rule for String values with a checked sort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSecurityLevelDetails

        ' This method uses ADO.NET Parameters to secure the application from SQL Injection
        ' If the where clause specifies one value for each parameter and joins them all with AND. 
        ' e.g. "[Column1] = @Column1" 
        ' or "[Column1] = @Column1 AND [Column2] = @Column2" 
        ' "LIKE" is used if the value is a string

        Dim dtResults As clsRalbetoDtSecurityLevelDetails

        ' Working variables
        Dim strSql As String
        Dim aobjParams As New List(Of String)
        Dim spParam As SqlParameter

        Try

            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

            ' Build where clause
            For Each spParam In aspParams
                ' Valid input should be @ param - in param we replace @ with ''
                If spParam.ParameterName.StartsWith("@") Then
                    ' If the parameter is a string use LIKE
                    If TypeOf spParam.Value Is String Then
                        aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam

            ' Add the where to the sql
            If aobjParams.Count > 0 Then
                strSql &= " WHERE " & Join(aobjParams.ToArray, " AND ")
            End If

            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New clsRalbetoDtSecurityLevelDetails()
                    sdaAdapter.Fill(dtResults)
                End Using
            End Using
            Return dtResults

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter into the data set. An empty parameter list returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails

        ' This method uses ADO.NET Parameters to secure the application from SQL Injection
        ' If the where clause specifies one value for each parameter and joins them all with AND. 
        ' e.g. "[Column1] = @Column1" 
        ' or "[Column1] = @Column1 AND [Column2] = @Column2" 

        Dim dsResults As clsRalbetoDsSecurityLevelDetails

        ' Working variables
        Dim strSql As String
        Dim aobjParams As New List(Of String)
        Dim spParam As SqlParameter

        Try

            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

            ' Build where clause
            For Each spParam In aspParams
                ' Valid input should be @ param - in param we replace @ with ''
                If spParam.ParameterName.StartsWith("@") Then
                    aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam

            ' Add the where to the sql
            If aobjParams.Count > 0 Then
                strSql &= " WHERE " & Join(aobjParams.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New clsRalbetoDsSecurityLevelDetails()
                    sdaAdapter.Fill(dsResults, "SecurityLevelDetails")
                End Using
            End Using
            Return dsResults

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' LIKE for String values and "=" for everything else, filled into the data set.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails

        ' This method uses ADO.NET Parameters to secure the application from SQL Injection
        ' If the where clause specifies one value for each parameter and joins them all with AND. 
        ' e.g. "[Column1] = @Column1" 
        ' or "[Column1] = @Column1 AND [Column2] = @Column2" 
        ' "LIKE" is used if the value is a string

        Dim dsResults As clsRalbetoDsSecurityLevelDetails

        ' Working variables
        Dim strSql As String
        Dim aobjParams As New List(Of String)
        Dim spParam As SqlParameter

        Try

            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

            ' Build where clause
            For Each spParam In aspParams
                ' Valid input should be @ param - in param we replace @ with ''
                If spParam.ParameterName.StartsWith("@") Then
                    ' If the parameter is a string use LIKE
                    If TypeOf spParam.Value Is String Then
                        aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam

            ' Add the where to the sql
            If aobjParams.Count > 0 Then
                strSql &= " WHERE " & Join(aobjParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New clsRalbetoDsSecurityLevelDetails()
                    sdaAdapter.Fill(dsResults, "SecurityLevelDetails")
                End Using
            End Using
            Return dsResults

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' LIKE filter plus a checked sort, filled into the data set.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails

        ' This method uses ADO.NET Parameters to secure the application from SQL Injection
        ' If the where clause specifies one value for each parameter and joins them all with AND. 
        ' e.g. "[Column1] = @Column1" 
        ' or "[Column1] = @Column1 AND [Column2] = @Column2" 
        ' "LIKE" is used if the value is a string

        Dim dsResults As clsRalbetoDsSecurityLevelDetails

        ' Working variables
        Dim strSql As String
        Dim aobjParams As New List(Of String)
        Dim spParam As SqlParameter

        Try

            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

            ' Build where clause
            For Each spParam In aspParams
                ' Valid input should be @ param - in param we replace @ with ''
                If spParam.ParameterName.StartsWith("@") Then
                    ' If the parameter is a string use LIKE
                    If TypeOf spParam.Value Is String Then
                        aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        aobjParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next spParam

            ' Add the where to the sql
            If aobjParams.Count > 0 Then
                strSql &= " WHERE " & Join(aobjParams.ToArray, " AND ")
            End If

            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New clsRalbetoDsSecurityLevelDetails()
                    sdaAdapter.Fill(dsResults, "SecurityLevelDetails")
                End Using
            End Using
            Return dsResults

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function

    'This method takes data from all fields in the table.  It does not take BLOB fields into consideration.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal intSecurityLevelID As Integer, _
        ByVal strSecurityLevelForm As String, _
        ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDsSecurityLevelDetails

        ' Same exact match on all three columns as the four-argument GetDataTable, filled into the
        ' data set's SecurityLevelDetails table.
        Dim dtResults As clsRalbetoDsSecurityLevelDetails

        ' Working variables
        Dim strSql As String

        Try
            strSql = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] " & _
            "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' A Nothing string here fails on the server the same way as in GetDataTable.
                scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New clsRalbetoDsSecurityLevelDetails()
                    sdaAdapter.Fill(dtResults, "SecurityLevelDetails")
                End Using
            End Using
            Return dtResults
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortExceptions can occur when a Response.Redirect is called
            'Rethrow exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
#End If
