Partial Friend NotInheritable Class clsDbVouchers

    ''' <summary>
    ''' Retrieve table [Vouchers] information into a DataRow
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <param name="intID">[Vouchers].[ID] = intID</param>
    ''' <returns>clsDrVouchers</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer) As clsDrVouchers

        'Create return value
        Dim drData As clsDrVouchers = Nothing

        ' Returns Nothing when no row has this ID, and only the first row is taken if more come
        ' back. Fill opens the connection itself when it is closed and closes it again afterwards,
        ' and it leaves an already open connection open, so callers may pass either.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers] " & _
                                   "WHERE [ID] = @ID"

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer argument. The CommandTimeout
                ' of 30 is in seconds, and a slower query raises a SqlException that reaches the
                ' caller wrapped below.
                sc.Parameters.AddWithValue("@ID", intID)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    Using dt As New clsDtVouchers()

                        'Fill in the table
                        da.Fill(dt)

                        'Set the return data
                        If dt.Rows.Count > 0 Then drData = CType(dt.Rows(0), clsDrVouchers)

                    End Using

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            ' ThreadAbortException is rethrown unchanged so an aborting thread is not turned into
            ' an ApplicationException by the general Catch below.
            Throw

        Catch ex As Exception

            ' Every other failure, including connection, timeout and SQL errors, becomes an
            ' ApplicationException whose message carries the method name and the original text.
            ' The original exception is kept as InnerException for callers that need the
            ' SqlException details.
            Throw New ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataRow
        Return drData

    End Function

    ''' <summary>
    ''' Retrieve table data into DataTable object (Vouchers)
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDtVouchers</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtVouchers

        'Create the return object to store our results
        Dim dtVouchers As clsDtVouchers

        ' Returns every row of [Vouchers] with no limit, so the result size grows with the table.
        ' The variable is assigned only inside Try, which is enough because every failing path
        ' leaves by throwing.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dtVouchers = New clsDtVouchers()

                    'Fill in the table
                    da.Fill(dtVouchers)

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataTable
        Return dtVouchers

    End Function

    ''' <summary>
    ''' Retrieve ordered data into DataTable object
    ''' </summary>
    ''' <param name="strOrderBy">Order by columns</param>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDtVouchers</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtVouchers

        'Create the return object to store our results
        Dim dtVouchers As clsDtVouchers

        ' Column names cannot be passed as SQL parameters, so the ORDER BY text is checked by
        ' CheckOrderBy before it is concatenated. An invalid value ends in the wrapped
        ' ApplicationException and no query runs.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers] ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dtVouchers = New clsDtVouchers()

                    'Fill in the table
                    da.Fill(dtVouchers)

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataTable
        Return dtVouchers

    End Function

    ''' <summary>
    ''' Retrieve table [Vouchers] information into a DataTable using the WHERE clause
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDtVouchers</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtVouchers

        'Create the return object to store our results
        Dim dtVouchers As clsDtVouchers

        ' Builds one "[Col] = @Col" condition per parameter. For example, "@Used" = False and
        ' "@Inactive" = False give "... WHERE [Used] = @Used AND [Inactive] = @Inactive". A call
        ' with only the connection resolves to the overload without a ParamArray. An explicit
        ' Nothing for the array fails in the For Each and comes back wrapped.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Strings for array of parameter declarations
            Dim strWHERE As New List(Of String)

            'Check to make sure each parameter name starts with @
            For Each sp As SqlClient.SqlParameter In aspParams

                ' The name without its "@" becomes the column name, so "@Used" produces "[Used] =
                ' @Used", and the name must match a column of [Vouchers]. Trim removes "@" from
                ' both ends of the name. This ApplicationException is raised inside the Try, so
                ' the caller receives it wrapped in the retrieval error with this text in the
                ' message.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'Add parameter name to an array for joining
                strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

            Next

            'Add WHERE clause if we have parameters
            If strWHERE.Count > 0 Then
                ' Conditions are joined with AND, so every parameter narrows the result. With no
                ' parameters no WHERE clause is added and every row is returned. A parameter
                ' holding DBNull.Value still produces "= @x", which matches no rows under the
                ' usual ANSI_NULLS setting.
                strSql = strSql & " WHERE " & Join(strWHERE.ToArray, " AND ")
            End If

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command. A
                ' SqlParameter can belong to only one parameter collection at a time, and
                ' disposing the command does not detach it. Passing the same instances to another
                ' call therefore raises an ArgumentException, which is wrapped like any other
                ' failure.
                sc.Parameters.AddRange(aspParams)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dtVouchers = New clsDtVouchers()

                    'Fill in the table
                    da.Fill(dtVouchers)

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataTable
        Return dtVouchers

    End Function

    ''' <summary>
    ''' Retrieve ordered table [Vouchers] records into a DataTable using the WHERE clause
    ''' </summary>
    ''' <param name="strOrderBy">Order by columns</param>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDtVouchers</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtVouchers

        'Create the return object to store our results
        Dim dtVouchers As clsDtVouchers

        ' Same filter building as the unsorted overload. ORDER BY must follow WHERE in the SQL
        ' text, which is why it is appended only after the conditions.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Strings for array of parameter declarations
            Dim strWHERE As New List(Of String)

            'Check to make sure each parameter name starts with @
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'Add parameter name to an array for joining
                strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

            Next

            'Add WHERE clause if we have parameters
            If strWHERE.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strWHERE.ToArray, " AND ")
            End If

            'Insert ORDER BY after WHERE clause
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                ' The parameter names in the SQL text were taken from these same objects, so every
                ' placeholder has a matching value.
                sc.Parameters.AddRange(aspParams)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dtVouchers = New clsDtVouchers()

                    'Fill in the table
                    da.Fill(dtVouchers)

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataTable
        Return dtVouchers

    End Function

    ''' <summary>
    ''' Retrieve table [Vouchers] information into a DataTable using the WHERE clause. LIKE is used for strings.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDtVouchers</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtVouchers

        'Create the return object to store our results
        Dim dtVouchers As clsDtVouchers

        ' Like the exact-match overload, except that parameters whose value is a String are
        ' compared with LIKE. All conditions are still joined with AND.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Strings for array of parameter declarations
            Dim strWHERE As New List(Of String)

            'Check to make sure each parameter name starts with @
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'Add parameter name to an array for joining
                If TypeOf sp.Value Is String Then
                    ' The runtime type of Value decides the operator, so the caller puts any % or
                    ' _ wildcards into the value itself. "ABC%" matches numbers starting with ABC,
                    ' while a string with no wildcard matches much like "=". A DBNull or Nothing
                    ' value is not a String and takes the "=" branch.
                    strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    ' Dates, numbers and Booleans keep exact equality even in the LIKE overloads.
                    strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If

            Next

            'Add WHERE clause if we have parameters
            If strWHERE.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strWHERE.ToArray, " AND ")
            End If

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                sc.Parameters.AddRange(aspParams)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dtVouchers = New clsDtVouchers()

                    'Fill in the table
                    da.Fill(dtVouchers)

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataTable
        Return dtVouchers

    End Function

    ''' <summary>
    ''' Retrieve ordered table [Vouchers] records into a DataTable using the WHERE clause. LIKE is used for strings.
    ''' </summary>
    ''' <param name="strOrderBy">Order by columns</param>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDtVouchers</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtVouchers

        'Create the return object to store our results
        Dim dtVouchers As clsDtVouchers

        ' LIKE filtering as in GetDataTableLike, then the checked ORDER BY appended after the
        ' WHERE clause.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Strings for array of parameter declarations
            Dim strWHERE As New List(Of String)

            'Check to make sure each parameter name starts with @
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'Add parameter name to an array for joining
                If TypeOf sp.Value Is String Then
                    ' Same String test as the unsorted LIKE overload, so a value passed as a
                    ' number is matched exactly even against a text column.
                    strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If

            Next

            'Add WHERE clause if we have parameters
            If strWHERE.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strWHERE.ToArray, " AND ")
            End If

            'Insert ORDER BY after WHERE clause
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                sc.Parameters.AddRange(aspParams)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dtVouchers = New clsDtVouchers()

                    'Fill in the table
                    da.Fill(dtVouchers)

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataTable
        Return dtVouchers

    End Function

    ''' <summary>
    ''' Retrieve table [Vouchers] information into a DataTable
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDtVouchers</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer) As clsDtVouchers

        'Create the return object to store our results
        Dim dtVouchers As clsDtVouchers

        ' Unlike GetDataRow, this returns an empty table rather than Nothing when the ID is not
        ' found.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers] " & _
                                   "WHERE [ID] = @ID"

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                sc.Parameters.AddWithValue("@ID", intID)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dtVouchers = New clsDtVouchers()

                    'Fill in the table
                    da.Fill(dtVouchers)

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataTable
        Return dtVouchers

    End Function

    ''' <summary>
    ''' Retrieve ordered table [Vouchers] information into a DataTable
    ''' </summary>
    ''' <param name="strOrderBy">Order by columns</param>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDtVouchers</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer) As clsDtVouchers

        'Create the return object to store our results
        Dim dtVouchers As clsDtVouchers

        ' The ID condition is fixed in the text, and only the ORDER BY part comes from the caller
        ' after CheckOrderBy accepts it.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers] " & _
                                   "WHERE [ID] = @ID ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                sc.Parameters.AddWithValue("@ID", intID)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dtVouchers = New clsDtVouchers()

                    'Fill in the table
                    da.Fill(dtVouchers)

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataTable
        Return dtVouchers

    End Function

    ''' <summary>
    ''' Retrieve table data into DataSet object (Vouchers)
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDsVouchers</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsVouchers

        'Create the return object to store our results
        Dim dsVouchers As clsDsVouchers

        ' Filling with the source table name "Vouchers" puts the rows into the DataSet table of
        ' that name, creating it if the DataSet has none. Without a name, Fill would use a table
        ' called "Table". Each call creates a new DataSet, so rows never accumulate across calls.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dsVouchers = New clsDsVouchers()

                    'Fill in the table
                    da.Fill(dsVouchers, "Vouchers")

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataSet
        Return dsVouchers

    End Function

    ''' <summary>
    ''' Retrieve ordered table data into DataSet object
    ''' </summary>
    ''' <param name="strOrderBy">Order by columns</param>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDsVouchers</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsVouchers

        'Create the return object to store our results
        Dim dsVouchers As clsDsVouchers

        ' DataSet counterpart of GetDataTableSort. The ORDER BY text is checked before the query
        ' is built.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers] ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dsVouchers = New clsDsVouchers()

                    'Fill in the table
                    da.Fill(dsVouchers, "Vouchers")

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataSet
        Return dsVouchers

    End Function

    ''' <summary>
    ''' Retrieve table [Vouchers] information into a DataSet using the WHERE clause
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDsVouchers</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsVouchers

        'Create the return object to store our results
        Dim dsVouchers As clsDsVouchers

        ' DataSet counterpart of the exact-match GetDataTable. The same "@" rule applies, and the
        ' same one-collection limit on reusing the parameter objects.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Strings for array of parameter declarations
            Dim strWHERE As New List(Of String)

            'Check to make sure each parameter name starts with @
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'Add parameter name to an array for joining
                strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

            Next

            'Add WHERE clause if we have parameters
            If strWHERE.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strWHERE.ToArray, " AND ")
            End If

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                sc.Parameters.AddRange(aspParams)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dsVouchers = New clsDsVouchers()

                    'Fill in the table
                    da.Fill(dsVouchers, "Vouchers")

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataSet
        Return dsVouchers

    End Function

    ''' <summary>
    ''' Retrieve ordered table [Vouchers] records into a DataSet using the WHERE clause
    ''' </summary>
    ''' <param name="strOrderBy">Order by columns</param>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDsVouchers</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsVouchers

        'Create the return object to store our results
        Dim dsVouchers As clsDsVouchers

        ' Exact-match filter with AND, then the checked ORDER BY appended last.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Strings for array of parameter declarations
            Dim strWHERE As New List(Of String)

            'Check to make sure each parameter name starts with @
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'Add parameter name to an array for joining
                strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

            Next

            'Add WHERE clause if we have parameters
            If strWHERE.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strWHERE.ToArray, " AND ")
            End If

            'Insert ORDER BY after WHERE clause
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                sc.Parameters.AddRange(aspParams)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dsVouchers = New clsDsVouchers()

                    'Fill in the table
                    da.Fill(dsVouchers, "Vouchers")

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataSet
        Return dsVouchers

    End Function

    ''' <summary>
    ''' Retrieve table [Vouchers] information into a DataSet using the WHERE clause. LIKE is used for strings.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDsVouchers</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsVouchers

        'Create the return object to store our results
        Dim dsVouchers As clsDsVouchers

        ' DataSet counterpart of GetDataTableLike. Only String values use LIKE.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Strings for array of parameter declarations
            Dim strWHERE As New List(Of String)

            'Check to make sure each parameter name starts with @
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'Add parameter name to an array for joining
                If TypeOf sp.Value Is String Then
                    strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If

            Next

            'Add WHERE clause if we have parameters
            If strWHERE.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strWHERE.ToArray, " AND ")
            End If

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                sc.Parameters.AddRange(aspParams)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dsVouchers = New clsDsVouchers()

                    'Fill in the table
                    da.Fill(dsVouchers, "Vouchers")

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataSet
        Return dsVouchers

    End Function

    ''' <summary>
    ''' Retrieve ordered table [Vouchers] records into a DataSet using the WHERE clause. LIKE is used for strings.
    ''' </summary>
    ''' <param name="strOrderBy">Order by columns</param>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDsVouchers</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsVouchers

        'Create the return object to store our results
        Dim dsVouchers As clsDsVouchers

        ' LIKE filter plus checked ORDER BY, filled into the DataSet table named "Vouchers".
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers]"

            'Strings for array of parameter declarations
            Dim strWHERE As New List(Of String)

            'Check to make sure each parameter name starts with @
            For Each sp As SqlClient.SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                'Add parameter name to an array for joining
                If TypeOf sp.Value Is String Then
                    strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    strWHERE.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If

            Next

            'Add WHERE clause if we have parameters
            If strWHERE.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strWHERE.ToArray, " AND ")
            End If

            'Insert ORDER BY after WHERE clause
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                sc.Parameters.AddRange(aspParams)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dsVouchers = New clsDsVouchers()

                    'Fill in the table
                    da.Fill(dsVouchers, "Vouchers")

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataSet
        Return dsVouchers

    End Function

    ''' <summary>
    ''' Retrieve table [Vouchers] information into a DataSet
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to Database</param>
    ''' <returns>clsDsVouchers</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer) As clsDsVouchers

        'Create the return object to store our results
        Dim dsVouchers As clsDsVouchers

        ' Returns a DataSet whose "Vouchers" table is empty, not Nothing, when no row has this ID.
        Try

            'SQL command
            Dim strSql As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
                                   "FROM [Vouchers] " & _
                                   "WHERE [ID] = @ID"

            'Execute the select query
            Using sc As New SqlClient.SqlCommand(strSql, scConnection)

                'Configure with from parameters
                sc.CommandTimeout = 30
                sc.Parameters.AddWithValue("@ID", intID)

                'Retrieve the data from the database. 
                Using da As New SqlClient.SqlDataAdapter(sc)

                    'Create the return object to store our results
                    dsVouchers = New clsDsVouchers()

                    'Fill in the table
                    da.Fill(dsVouchers, "Vouchers")

                End Using

            End Using

        Catch ex1 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)

        End Try

        'Return the DataSet
        Return dsVouchers

    End Function

    ''' <summary>
    ''' Make sure the order by text only names columns with an optional sort direction
    ''' </summary>
    ''' <param name="strOrderBy">Order by columns</param>
    ''' <returns>The checked order by text</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' Each item is a column name made only of word characters, optionally in square brackets.
        ' It may have one qualifier and a dot in front, and ASC or DESC after it. For example
        ' "[Vouchers].[Value] DESC" and "Number asc" fit. "[Date Issued]" does not fit because of
        ' the space, and neither does anything holding a semicolon, quote, parenthesis or dash.
        Dim strItem As String = "\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?"

        ' The whole text must be one or more items separated by commas, with only whitespace
        ' around them, because the ^ and $ anchors reject anything extra at either end. Nothing is
        ' tested first since Regex.IsMatch throws ArgumentNullException on a null input. An empty
        ' or blank string fails the pattern, since at least one item is required. IgnoreCase lets
        ' "desc" pass as well as "DESC".
        If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Thrown before any SQL is built, so rejected text never reaches the database. Callers
            ' in this class call it inside their Try, so this message arrives wrapped again with
            ' the calling method's retrieval error prefix.
            Throw New ApplicationException("Invalid order by columns: " & strOrderBy)
        End If

        ' The text is returned exactly as passed, not rebuilt from the match, so any leading or
        ' trailing spaces stay in the SQL, where they are harmless.
        Return strOrderBy

    End Function

End Class
