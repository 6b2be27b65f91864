Partial Friend NotInheritable Class clsDbServiceTasksType
#Region "Public Methods"
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database based upon a given WHERE clause with unsorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing parameters used in the WHERE clause</param>
    ''' <remarks>WHERE clause is formed using the ParameterName of each parameter.  (ie. WHERE fldServiceTasksTypeID = @fldServiceTasksTypeID)</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Opens and closes its own connection for each call. Every parameter becomes an equality
        ' test joined with AND, and no parameters returns every row.
        Try
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstConditions As New List(Of String)

            ' The DataTable columns are named after this list. The sort overloads only accept
            ' these same three names, through VerifyOrderBy.
            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Build where clause if any parameters where given
            For Each spParameter In aspParams
                ' A name without '@' cannot be turned into a column name. The ApplicationException
                ' thrown here is caught by the general Catch below and wrapped again, so the
                ' caller sees it as the inner exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' The parameter name doubles as the column name. "@fldServiceTasksTypeActive"
                ' gives "[fldServiceTasksTypeActive] = @fldServiceTasksTypeActive". Trim removes
                ' every '@' at either end, so the name after '@' must match a column exactly or
                ' the query fails on the server.
                lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            ' With no parameters no WHERE clause is added and the whole table is read. With
            ' several, a row must satisfy all of them.
            If lstConditions.Count > 0 Then strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            ' The Using block disposes the connection even when Open or Fill throws, so no
            ' connection is left open on failure.
            Using cnDataConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDataConnection.Open()
                Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, cnDataConnection)
                    ' CommandTimeout is in seconds. A query running longer than 30 raises a
                    ' SqlException, which the Catch below wraps.
                    cmdDataCommand.CommandTimeout = 30
                    ' The caller's parameter objects are attached to this command's collection.
                    ' ADO.NET lets a SqlParameter belong to only one collection at a time, so the
                    ' same instances cannot be added to another command while they are held here.
                    cmdDataCommand.Parameters.AddRange(aspParams)

                    Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                        ' Fill creates the "ServiceTasksType" table in the DataSet if it is
                        ' missing, otherwise it adds to the existing one. Without a primary key on
                        ' that DataTable, calling twice on the same DataSet appends the rows again
                        ' rather than replacing them.
                        adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                    End Using
                End Using
                ' Closing here happens only on the success path. The Using block covers the
                ' failure path.
                cnDataConnection.Close()
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            ' This Catch must stay ahead of the general one so that an abort is rethrown unchanged
            ' instead of being wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' All overloads use this same message text. The original exception is kept as the
            ' inner exception.
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database based upon a given WHERE clause with sorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">Sort Order String.  (ie. "[fldServiceTasksTypeID] ASC" or "[fldServiceTasksTypeID] DESC")</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing parameters used in the WHERE clause</param>
    ''' <remarks>WHERE clause is formed using the ParameterName of each parameter.  (ie. WHERE fldServiceTasksTypeID = @fldServiceTasksTypeID)</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Same as the unsorted Fill with parameters, plus an ORDER BY taken from strOrderBy.
        Try
            ' Runs before any SQL is built or any connection is opened, so an invalid sort string
            ' fails without touching the database.
            VerifyOrderBy(strOrderBy)
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstConditions As New List(Of String)

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Build where clause if any parameters where given
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If lstConditions.Count > 0 Then strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            ' ORDER BY must follow the WHERE clause. strOrderBy reaches the SQL text as given,
            ' which is why VerifyOrderBy has to pass first.
            strSQL &= " ORDER BY " & strOrderBy

            Using cnDataConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDataConnection.Open()
                Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, cnDataConnection)
                    cmdDataCommand.CommandTimeout = 30
                    cmdDataCommand.Parameters.AddRange(aspParams)

                    Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                        adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                    End Using
                End Using
                cnDataConnection.Close()
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database based upon a given LIKE WHERE clause with unsorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing parameters used in the WHERE clause</param>
    ''' <remarks>WHERE clause is formed using the ParameterName of each parameter.  (ie. WHERE fldServiceTasksTypeID = @fldServiceTasksTypeID, String parameters will use a LIKE clause so wildcards can be used.)</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Same as Fill with parameters, except that string values are matched with LIKE.
        Try
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstConditions As New List(Of String)

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Build where clause if any parameters where given
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType. A numeric or
                ' Boolean value, or a DBNull value, falls to "=". Under SQL Server's default
                ' ANSI_NULLS setting, "= NULL" matches no rows.
                If TypeOf spParameter.Value Is String Then
                    ' The caller supplies any wildcards. "Pump%" matches every description
                    ' starting with "Pump", while a string without % or _ behaves much like
                    ' equality.
                    lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If lstConditions.Count > 0 Then strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            Using cnDataConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDataConnection.Open()
                Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, cnDataConnection)
                    cmdDataCommand.CommandTimeout = 30
                    cmdDataCommand.Parameters.AddRange(aspParams)

                    Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                        adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                    End Using
                End Using
                cnDataConnection.Close()
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database based upon a given LIKE WHERE clause with sorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">Sort Order String.  (ie. "[fldServiceTasksTypeID] ASC" or "[fldServiceTasksTypeID] DESC")</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing parameters used in the WHERE clause</param>
    ''' <remarks>WHERE clause is formed using the ParameterName of each parameter.  (ie. WHERE fldServiceTasksTypeID = @fldServiceTasksTypeID, String parameters will use a LIKE clause so wildcards can be used.)</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Combines the LIKE matching of FillLike with a validated ORDER BY.
        Try
            ' Validation comes first so a bad sort string never opens a connection.
            VerifyOrderBy(strOrderBy)
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstConditions As New List(Of String)

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Build where clause if any parameters where given
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If lstConditions.Count > 0 Then strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            ' Appended after the WHERE clause as SQL requires.
            strSQL &= " ORDER BY " & strOrderBy

            Using cnDataConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDataConnection.Open()
                Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, cnDataConnection)
                    cmdDataCommand.CommandTimeout = 30
                    cmdDataCommand.Parameters.AddRange(aspParams)

                    Using dadDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                        dadDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                    End Using
                End Using
                cnDataConnection.Close()
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with a single record from the ServiceTasksType table in the database based upon the primary key
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="lngfldServiceTasksTypeID">fldServiceTasksTypeID value of the record to be selected</param>
    ''' <remarks>This method take the primary key as a parameter, if not found, the DataSet will be empty</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldServiceTasksTypeID As Long)
        ' Looks up one row by key on a connection of its own. A missing key adds zero rows to the
        ' table.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType] " & _
                        "WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

            Using cnDataConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDataConnection.Open()
                Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, cnDataConnection)
                    cmdDataCommand.CommandTimeout = 30
                    ' Passing an Int64 makes AddWithValue infer SqlDbType.BigInt for the key
                    ' parameter.
                    cmdDataCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)

                    Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                        ' Repeating the same key on the same DataSet appends a second copy unless
                        ' the DataTable has a primary key.
                        adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                    End Using
                End Using
                cnDataConnection.Close()
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with a single record from the ServiceTasksType table in the database based upon the primary key
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">Sort Order String.  (ie. "[fldServiceTasksTypeID] ASC" or "[fldServiceTasksTypeID] DESC")</param>
    ''' <param name="lngfldServiceTasksTypeID">fldServiceTasksTypeID value of the record to be selected</param>
    ''' <remarks>This method take the primary key as a parameter, if not found, the DataSet will be empty</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldServiceTasksTypeID As Long)
        ' Key lookup with a sort string. The sort string is still validated and an invalid one
        ' throws, even though the key selects a single record.
        Try
            VerifyOrderBy(strOrderBy)
            Dim strSQL As String

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType] " & _
                        "WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID ORDER BY " & strOrderBy

            Using cnDataConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDataConnection.Open()
                Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, cnDataConnection)
                    cmdDataCommand.CommandTimeout = 30
                    cmdDataCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)

                    Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                        adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                    End Using
                End Using
                cnDataConnection.Close()
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database with unsorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        ' Uses the caller's connection and leaves its lifetime to the caller. SqlDataAdapter.Fill
        ' opens a closed connection and closes it again afterwards, but leaves an already open one
        ' open.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' If the caller's connection has a pending transaction, SqlCommand refuses to run
            ' without it. Use the transaction overloads in that case.
            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database with sorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">Sort Order String.  (ie. "[fldServiceTasksTypeID] ASC" or "[fldServiceTasksTypeID] DESC")</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        ' Sorted read of the whole table on the caller's connection.
        Try
            ' Must run before strOrderBy is concatenated below.
            VerifyOrderBy(strOrderBy)
            Dim strSQL As String

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType] ORDER BY " & strOrderBy

            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database based upon a given WHERE clause with unsorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing parameters used in the WHERE clause</param>
    ''' <remarks>WHERE clause is formed using the ParameterName of each parameter.  (ie. WHERE fldServiceTasksTypeID = @fldServiceTasksTypeID)</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Parameter-filtered read on the caller's connection. The WHERE clause is built exactly as
        ' in the overload that opens its own connection.
        Try
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstConditions As New List(Of String)

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Build where clause if any parameters where given
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If lstConditions.Count > 0 Then strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                ' These parameter objects stay attached to this command's collection, as in the
                ' other overloads.
                cmdDataCommand.Parameters.AddRange(aspParams)

                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database based upon a given WHERE clause with sorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">Sort Order String.  (ie. "[fldServiceTasksTypeID] ASC" or "[fldServiceTasksTypeID] DESC")</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing parameters used in the WHERE clause</param>
    ''' <remarks>WHERE clause is formed using the ParameterName of each parameter.  (ie. WHERE fldServiceTasksTypeID = @fldServiceTasksTypeID)</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Parameter-filtered, sorted read on the caller's connection.
        Try
            ' Validation precedes building the SQL, so a bad sort string throws before any WHERE
            ' clause is built.
            VerifyOrderBy(strOrderBy)
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstConditions As New List(Of String)

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Build where clause if any parameters where given
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If lstConditions.Count > 0 Then strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            ' Appended last so ORDER BY follows WHERE.
            strSQL &= " ORDER BY " & strOrderBy

            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                cmdDataCommand.Parameters.AddRange(aspParams)

                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database based upon a given LIKE WHERE clause with unsorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing parameters used in the WHERE clause</param>
    ''' <remarks>WHERE clause is formed using the ParameterName of each parameter.  (ie. WHERE fldServiceTasksTypeID = @fldServiceTasksTypeID, String parameters will use a LIKE clause so wildcards can be used.)</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' LIKE matching for string values on the caller's connection.
        Try
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstConditions As New List(Of String)

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Build where clause if any parameters where given
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' String values use LIKE and every other value type uses "=", as in FillLike.
                If TypeOf spParameter.Value Is String Then
                    lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If lstConditions.Count > 0 Then strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                cmdDataCommand.Parameters.AddRange(aspParams)

                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database based upon a given LIKE WHERE clause with sorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">Sort Order String.  (ie. "[fldServiceTasksTypeID] ASC" or "[fldServiceTasksTypeID] DESC")</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing parameters used in the WHERE clause</param>
    ''' <remarks>WHERE clause is formed using the ParameterName of each parameter.  (ie. WHERE fldServiceTasksTypeID = @fldServiceTasksTypeID, String parameters will use a LIKE clause so wildcards can be used.)</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' LIKE matching with a validated sort, on the caller's connection.
        Try
            ' Runs before any SQL is built.
            VerifyOrderBy(strOrderBy)
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstConditions As New List(Of String)

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Build where clause if any parameters where given
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' The runtime type of each value decides between LIKE and "=".
                If TypeOf spParameter.Value Is String Then
                    lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If lstConditions.Count > 0 Then strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            strSQL &= " ORDER BY " & strOrderBy

            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                cmdDataCommand.Parameters.AddRange(aspParams)

                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with a single record from the ServiceTasksType table in the database based upon the primary key
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <param name="lngfldServiceTasksTypeID">fldServiceTasksTypeID value of the record to be selected</param>
    ''' <remarks>This method take the primary key as a parameter, if not found, the DataSet will be empty</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldServiceTasksTypeID As Long)
        ' Key lookup on the caller's connection. A missing key adds no rows.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType] " & _
                        "WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                ' The Int64 value gives a BigInt parameter.
                cmdDataCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)

                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with a single record from the ServiceTasksType table in the database based upon the primary key
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">Sort Order String.  (ie. "[fldServiceTasksTypeID] ASC" or "[fldServiceTasksTypeID] DESC")</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <param name="lngfldServiceTasksTypeID">fldServiceTasksTypeID value of the record to be selected</param>
    ''' <remarks>This method take the primary key as a parameter, if not found, the DataSet will be empty</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldServiceTasksTypeID As Long)
        ' Key lookup with a validated sort on the caller's connection.
        Try
            ' An invalid sort string throws here even though at most one key is selected.
            VerifyOrderBy(strOrderBy)
            Dim strSQL As String

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType] " & _
                        "WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID ORDER BY " & strOrderBy

            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                cmdDataCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)

                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database with unsorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <param name="stTransaction">SqlTransaction to be used for the fill operation</param>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        ' Reads the whole table inside the caller's transaction. stTransaction must belong to
        ' scConnection, or SqlCommand rejects the command when it runs.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Enlisting the command lets the read see rows that the same transaction has changed
            ' but not yet committed.
            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataCommand.CommandTimeout = 30
                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database with sorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">Sort Order String.  (ie. "[fldServiceTasksTypeID] ASC" or "[fldServiceTasksTypeID] DESC")</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <param name="stTransaction">SqlTransaction to be used for the fill operation</param>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        ' Sorted read inside the caller's transaction.
        Try
            ' Validation runs before the SQL text is built.
            VerifyOrderBy(strOrderBy)
            Dim strSQL As String

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType] ORDER BY " & strOrderBy

            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataCommand.CommandTimeout = 30
                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with all records from the ServiceTasksType table in the database based upon a given WHERE clause with unsorted results
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">SqlConnection to be used for the fill operation</param>
    ''' <param name="stTransaction">SqlTransaction to be used for the fill operation</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing parameters used in the WHERE clause</param>
    ''' <remarks>WHERE clause is formed using the ParameterName of each parameter.  (ie. WHERE fldServiceTasksTypeID = @fldServiceTasksTypeID)</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignored. Occurs when application quits during fill operation.</exception>
    ''' <exception cref="ApplicationException">If error occurs during fill operation</exception>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Parameter-filtered read inside the caller's transaction. An empty parameter list returns
        ' every row.
        Try
            Dim strSQL As String
            Dim spParameter As SqlClient.SqlParameter
            Dim lstConditions As New List(Of String)

            strSQL = "SELECT " & _
                         "[fldServiceTasksTypeID], " & _
                         "[fldServiceTasksTypeDescription], " & _
                         "[fldServiceTasksTypeActive] " & _
                        "FROM [ServiceTasksType]"

            ' Build where clause if any parameters where given
            For Each spParameter In aspParams
                ' The check and wrapping behave as in the other filtered overloads.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                lstConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If lstConditions.Count > 0 Then strSQL &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            Using cmdDataCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDataCommand.CommandTimeout = 30
                ' Parameters are attached after the WHERE clause is built, so each name used in
                ' the SQL text has a matching value on the command.
                cmdDataCommand.Parameters.AddRange(aspParams)

                Using adpDataAdapter As New SqlClient.SqlDataAdapter(cmdDataCommand)
                    adpDataAdapter.Fill(dsDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch eThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
        End Try
    End Sub
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Ensures a sort order string consists only of columns of the ServiceTasksType table, each optionally followed by ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">Sort Order String.  (ie. "[fldServiceTasksTypeID] ASC" or "[fldServiceTasksTypeID] DESC")</param>
    Private Shared Sub VerifyOrderBy(ByVal strOrderBy As String)
        ' Only these three column names may appear in a sort string. Keep this list in step with
        ' the SELECT column lists, since the sort string is pasted into SQL text rather than
        ' passed as a parameter.
        Dim strColumns As String = "fldServiceTasksTypeID|fldServiceTasksTypeDescription|fldServiceTasksTypeActive"
        ' Each term may start with an optional table prefix, written "[ServiceTasksType]." or
        ' "ServiceTasksType.". Then comes one column, either bracketed or bare, and then ASC or
        ' DESC after at least one whitespace character. A half-bracketed name such as
        ' "[fldServiceTasksTypeID" matches neither form.
        Dim strTerm As String = "\s*(?:(?:\[ServiceTasksType\]|ServiceTasksType)\.)?(?:\[(?:" & strColumns & ")\]|(?:" & strColumns & "))(?:\s+(?:ASC|DESC))?\s*"
        ' The match is anchored with ^ and \z, so the whole string must consist of comma-separated
        ' terms; \z also rejects a trailing newline that $ would accept. IgnoreCase lets
        ' "fldservicetaskstypeid desc" pass. "fldServiceTasksTypeActive DESC,
        ' [ServiceTasksType].[fldServiceTasksTypeID]" is accepted. An empty string, a function
        ' call or any text after the last term is rejected. A Nothing string makes Regex.IsMatch
        ' throw ArgumentNullException instead.
        If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^" & strTerm & "(?:," & strTerm & ")*\z", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Every caller runs this inside its Try block, so this exception reaches the caller
            ' wrapped in the ApplicationException built by the general Catch.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub
#End Region
End Class
