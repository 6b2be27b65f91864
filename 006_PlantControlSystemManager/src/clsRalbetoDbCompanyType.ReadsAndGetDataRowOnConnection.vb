Partial Friend NotInheritable Class clsRalbetoDbCompanyType

#Region " Public Methods - Table Adapter "

    ''' <summary>
    ''' Attempts to fill a clsRalbetoDtCompanyType object with the specified 
    ''' CompanyType record in the CompanyType table,
    ''' sorted by the columns specified in the strOrderBy parameter.
    ''' </summary>
    ''' <returns>clsRalbetoDtCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal shtCompanyTypeID As Short) As clsRalbetoDtCompanyType
        ' Loads the rows whose CompanyTypeID equals the argument into a typed DataTable, ordered
        ' by strOrderBy. An ID with no row gives an empty table, not Nothing.
        Dim dt As clsRalbetoDtCompanyType
        Dim strSql As String
        ' Build the SQL string.
        Try
            ' The ORDER BY text is pasted into the SQL rather than passed as a parameter, so it
            ' may only be a comma-separated list of column names, plain or in square brackets and
            ' optionally dotted, each optionally followed by ASC or DESC. "[CompanyTypeDesc] DESC,
            ' CompanyTypeID" passes. Nothing, an empty string, other words, or text with quotes,
            ' semicolons, dashes or parentheses is refused before any connection is opened.
            If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' This exception is raised inside the Try, so the general Catch below wraps it in
                ' a second ApplicationException. Callers see the table error message with "Invalid
                ' ORDER BY clause" appended, and this exception as the InnerException.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType] " & _
                     "WHERE [CompanyTypeID] = @CompanyTypeID " & _
                     "ORDER BY " & strOrderBy
            ' Attempt to retrieve the records
            ' and fill the DataTable.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    ' CommandTimeout is in seconds; 15 is half the ADO.NET default of 30.
                    cmd.CommandTimeout = 15
                    ' AddWithValue with a Short sends the ID as smallint, so the key is limited to
                    ' -32768 through 32767.
                    cmd.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ' A new table is created on each call, so no rows from an earlier call
                        ' carry over.
                        dt = New clsRalbetoDtCompanyType()
                        da.Fill(dt)
                    End Using
                End Using
                ' Close returns the connection to the pool here. On an exception path, End Using
                ' disposes it instead.
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' ThreadAbortException is caught on its own and rethrown so that a thread abort is not
            ' wrapped as a database error by the Catch below.
            Throw
        Catch ex As Exception
            ' Every other failure, from opening the connection to filling the table, becomes an
            ' ApplicationException naming the method and the table. The original exception is kept
            ' as InnerException.
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataTable: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return dt
    End Function


#End Region

#Region " Public Methods - DataSet "

    ''' <summary>
    ''' Attempts to fill a clsRalbeto DataSet object with all 
    ''' the records in the CompanyType table.
    ''' </summary>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    Friend Shared Function GetDataSet() As clsRalbetoDsCompanyType
        ' Returns every row of CompanyType with no filter and no guaranteed order. An empty table
        ' still yields a DataSet, just without rows.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ' A new typed DataSet is created on each call, so the caller owns the
                        ' result outright.
                        ds = New clsRalbetoDsCompanyType()
                        ' Fill puts the rows into the DataSet table named "CompanyType", so this
                        ' name must match the table the typed DataSet defines. Under any other
                        ' name Fill would add a separate table.
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataSet: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbeto DataSet object with all the 
    ''' records in the CompanyType table, sorted by the columns 
    ''' in the strOrderBy parameter.
    ''' </summary>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsCompanyType
        ' Same as GetDataSet() except that the rows come back in the order named by strOrderBy.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        ' Build the SQL string.
        Try
            ' Same ORDER BY check as in GetDataTableSort. It runs before the connection is opened,
            ' so bad input costs no round trip.
            If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType] " & _
                     "ORDER BY " & strOrderBy
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataSet: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbeto DataSet object with records  
    ''' from the CompanyType table that match the specified 
    ''' WHERE conditions.
    ''' </summary>
    ''' <param name="aspParams">Comma-delimited list of 
    ''' SqlParameter objects for use in parameterized server queries.</param>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    ''' <remarks>Parameter names <b>must</b> match column names. They must
    ''' also begin with the "@" symbol.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() _
            As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' Builds one equality test per parameter, joined with AND, so every supplied column must
        ' match. With no parameters there is no WHERE clause and every row is returned.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        Dim aryWhere As New Generic.List(Of String)
        Dim spParam As SqlClient.SqlParameter
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Add the WHERE conditions and parameters.
            For Each spParam In aspParams
                ' The same name serves as both the column and the placeholder, so the leading "@"
                ' is required. A Nothing entry in the array fails here with a
                ' NullReferenceException, which is wrapped like any other error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name to get the column, so
                ' "@CompanyTypeDesc" becomes "[CompanyTypeDesc] = @CompanyTypeDesc". A name that
                ' is not a column of CompanyType is only rejected by the server when the command
                ' runs.
                aryWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            ' WHERE is added only when there is at least one condition, so an empty parameter
            ' array returns every row instead of producing a bare WHERE.
            If aryWhere.Count > 0 Then
                ' Two parameters @CompanyTypeDesc and @CompanyTypeInactive give " WHERE
                ' [CompanyTypeDesc] = @CompanyTypeDesc AND [CompanyTypeInactive] =
                ' @CompanyTypeInactive".
                strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    ' The caller's SqlParameter objects are added as they are. A SqlParameter can
                    ' sit in only one parameter collection at a time, so each call needs parameter
                    ' objects that are not already attached to another command.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataSet: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbeto DataSet object with records from 
    ''' the CompanyType table that match the specified WHERE conditions.
    ''' </summary>
    ''' <param name="strOrderBy">String. Comma-delimited list of 
    ''' columns to sort by.</param>
    ''' <param name="aspParams">Comma-delimited list of 
    ''' SqlParameter objects for use in parameterized server queries.</param>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    ''' <remarks>Parameter names <b>must</b> match column names. They must
    ''' also begin with the "@" symbol.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsRalbetoDsCompanyType
        ' Combines the exact-match filter with a sort. The WHERE clause is built first because
        ' ORDER BY has to follow it in the statement.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        Dim aryWhere As New Generic.List(Of String)
        Dim spParam As SqlClient.SqlParameter
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Add the WHERE conditions and parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                aryWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' Add the ORDER BY condition.
            If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended last. The check above runs
            ' after the parameter loop, so a bad parameter name is reported before a bad sort.
            strSql &= " ORDER BY " & strOrderBy
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataSet: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbeto DataSet object with records from
    ''' the CompanyType table that match the specified WHERE conditions.
    ''' The statement uses the LIKE clause for all string columns.
    ''' </summary>
    ''' <param name="aspParams">Comma-delimited list of 
    ''' SqlParameter objects for use in parameterized server queries.</param>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    ''' <remarks>Parameter names <b>must</b> match column names. They must
    ''' also begin with the "@" symbol.</remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() _
            As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' Works like the exact-match GetDataSet, except that string values are compared with LIKE
        ' and all other values with "=".
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        Dim aryWhere As New Generic.List(Of String)
        Dim spParam As SqlClient.SqlParameter
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Add the WHERE conditions and parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, and only a String gets LIKE.
                ' DBNull.Value is not a String, so it gets "=". Under the default ANSI_NULLS
                ' setting NULL equals nothing, so that test matches no row.
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any % or _ wildcards. @CompanyTypeDesc = "Sub%" matches
                    ' descriptions starting with "Sub", and a string with no wildcards behaves as
                    ' an equality test.
                    aryWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataSet: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbeto DataSet object with records from
    ''' the CompanyType table that match the specified WHERE conditions.
    ''' The statement uses the LIKE clause for all string columns.
    ''' </summary>
    ''' <param name="strOrderBy">String. Comma-delimited list of 
    ''' columns to sort by.</param>
    ''' <param name="aspParams">Comma-delimited list of 
    ''' SqlParameter objects for use in parameterized server queries.</param>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    ''' <remarks>Parameter names <b>must</b> match column names. They must
    ''' also begin with the "@" symbol.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsRalbetoDsCompanyType
        ' Uses the same filter as GetDataSetLike, with the rows sorted by strOrderBy.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        Dim aryWhere As New Generic.List(Of String)
        Dim spParam As SqlClient.SqlParameter
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Add the WHERE conditions and parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' Add the ORDER BY condition.
            If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' Same ORDER BY check as the other sorted methods. It is raised inside the Try and
                ' wrapped by the Catch below.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSql &= " ORDER BY " & strOrderBy
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataSet: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbetoDsCompanyType object with the specified 
    ''' CompanyType record. If the CompanyType record does not exist in the 
    ''' CompanyType table, the DataSet will be returned empty.
    ''' </summary>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    Friend Shared Function GetDataSet(ByVal shtCompanyTypeID As Short) As clsRalbetoDsCompanyType
        ' Loads the row with this ID into the typed DataSet. When the ID is absent, the DataSet
        ' comes back with an empty CompanyType table.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType] " & _
                     "WHERE [CompanyTypeID] = @CompanyTypeID"
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataSet: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbetoDsCompanyType object with the specified 
    ''' CompanyType record. If the CompanyType record does not exist in the 
    ''' CompanyType table, the DataSet will be returned empty.
    ''' </summary>
    ''' <param name="strOrderBy">String. Comma-delimited list of 
    ''' columns to sort by.</param>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal shtCompanyTypeID As Short) As clsRalbetoDsCompanyType
        ' Same lookup by ID as GetDataSet(Short), with strOrderBy checked before the SQL is built
        ' and appended after the WHERE clause.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        ' Build the SQL string.
        Try
            If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType] " & _
                     "WHERE [CompanyTypeID] = @CompanyTypeID " & _
                     "ORDER BY " & strOrderBy
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataSet: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

#End Region

#Region " Public Methods - Active DataSet "

    ''' <summary>
    ''' Attempts to fill a clsRalbeto DataSet object with the specified 
    ''' CompanyType record. If the CompanyType record does not exist in the 
    ''' CompanyType table, the DataSet will be returned empty.
    ''' </summary>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    Friend Shared Function GetRecord(ByVal shtCompanyTypeID As Short) As clsRalbetoDsCompanyType
        ' Same query and result as GetDataSet(Short). Errors are reported under the name
        ' GetRecord.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType] " & _
                     "WHERE [CompanyTypeID] = @CompanyTypeID"
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetRecord: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbeto DataSet object with records from 
    ''' the CompanyType table that match the specified WHERE conditions.
    ''' </summary>
    ''' <param name="aspParams">Comma-delimited list of SqlParameter objects 
    ''' for use in parameterized server queries.</param>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    ''' <remarks>Parameter names <b>must</b> match column names. They must
    ''' also begin with the "@" symbol.</remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() _
            As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' Uses the exact-match filter of GetDataSet(ParamArray). Every matching row is returned,
        ' not just the first.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        Dim aryWhere As New Generic.List(Of String)
        Dim spParam As SqlClient.SqlParameter
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Add the WHERE conditions and parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                aryWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetRecord: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbeto DataSet object with records from 
    ''' the CompanyType table that match the specified WHERE conditions.
    ''' The statement uses the LIKE clause for all string columns.
    ''' </summary>
    ''' <param name="aspParams">Comma-delimited list of 
    ''' SqlParameter objects for use in parameterized server queries.</param>
    ''' <returns>clsRalbetoDsCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    ''' <remarks>Parameter names <b>must</b> match column names. They must
    ''' also begin with the "@" symbol.</remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() _
            As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' Uses LIKE for String values and "=" for all others, and returns all matching rows in the
        ' DataSet.
        Dim ds As clsRalbetoDsCompanyType
        Dim strSql As String
        Dim aryWhere As New Generic.List(Of String)
        Dim spParam As SqlClient.SqlParameter
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Add the WHERE conditions and parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' Attempt to retrieve the records and fill the DataSet.
            Using conn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSql, conn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New clsRalbetoDsCompanyType()
                        da.Fill(ds, "CompanyType")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetRecord: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

#End Region

#Region " Public Methods - Single Row Operations "

    ''' <summary>
    ''' Attempts to fill a clsRalbetoDrCompanyType object with the first 
    ''' CompanyType record in the CompanyType table.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <returns>clsRalbetoDrCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) _
            As clsRalbetoDrCompanyType
        ' The caller owns scConnection, and this method never opens, closes or disposes it. The
        ' result stays Nothing when the table has no rows.
        Dim dr As clsRalbetoDrCompanyType = Nothing
        Dim strSql As String
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Attempt to retrieve the first record and fill the DataRow.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                Using da As New SqlClient.SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDtCompanyType()
                        ' SqlDataAdapter.Fill opens the connection itself if it is closed and
                        ' closes it again afterwards. A connection that was already open stays
                        ' open.
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Only the first row is returned. The query has no ORDER BY, so which
                            ' row comes first is up to the server. The cast relies on the typed
                            ' table creating its rows as clsRalbetoDrCompanyType; if it does not, the
                            ' cast throws and the error is wrapped below.
                            dr = CType(dt.Rows(0), clsRalbetoDrCompanyType)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataRow: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return dr
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbetoDrCompanyType object with the first 
    ''' CompanyType record in the CompanyType table that matches the
    ''' specified WHERE conditions.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <param name="aspParams">Comma-delimited list of 
    ''' SqlParameter objects for use in parameterized server queries.</param>
    ''' <returns>clsRalbetoDrCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    ''' <remarks>Parameter names <b>must</b> match column names. They must
    ''' also begin with the "@" symbol.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCompanyType
        ' Returns the first row that matches every parameter exactly. With no parameters this is
        ' the first row of the whole table, the same as GetDataRow(scConnection).
        Dim dr As clsRalbetoDrCompanyType = Nothing
        Dim strSql As String
        Dim aryWhere As New Generic.List(Of String)
        Dim spParam As SqlClient.SqlParameter
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Add the WHERE conditions and parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                aryWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' Attempt to retrieve the first record and fill the DataRow.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                ' As in the DataSet methods, each SqlParameter must not already belong to another
                ' command's parameter collection.
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDtCompanyType()
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            dr = CType(dt.Rows(0), clsRalbetoDrCompanyType)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataRow: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return dr
    End Function

    ''' <summary>
    ''' Attempts to fill a clsRalbetoDrCompanyType object with the first 
    ''' CompanyType record in the CompanyType table that matches the
    ''' specified WHERE conditions. The statement uses the LIKE clause 
    ''' for all string columns.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <param name="aspParams">Comma-delimited list of SqlParameter objects 
    ''' for use in parameterized server queries.</param>
    ''' <returns>clsRalbetoDrCompanyType</returns>
    ''' <exception cref="System.ApplicationException">Thrown when an error 
    ''' occurs accessing the database.</exception>
    ''' <remarks>Parameter names <b>must</b> match column names. They must
    ''' also begin with the "@" symbol.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCompanyType
        ' LIKE variant of GetDataRow. It returns Nothing when no row matches, and the caller keeps
        ' ownership of scConnection.
        Dim dr As clsRalbetoDrCompanyType = Nothing
        Dim strSql As String
        Dim aryWhere As New Generic.List(Of String)
        Dim spParam As SqlClient.SqlParameter
        ' Build the SQL string.
        Try
            strSql = "SELECT " & _
                     "[CompanyTypeID], " & _
                     "[CompanyTypeDesc], " & _
                     "[CompanyTypeInactive] " & _
                     "FROM [CompanyType]"
            ' Add the WHERE conditions and parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' Attempt to retrieve the first record and fill the DataRow.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmd)
                    Using dt As New clsRalbetoDtCompanyType()
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' A LIKE pattern can match several rows, but only the first is kept.
                            ' Without ORDER BY, which one that is is not fixed.
                            dr = CType(dt.Rows(0), clsRalbetoDrCompanyType)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                      "clsRalbetoDbCompanyType.GetDataRow: " & _
                      "Error retrieving data from table " & _
                      """CompanyType"": " & ex.Message, ex)
        End Try
        Return dr
    End Function

#End Region

End Class
