Partial Friend NotInheritable Class clsRalbetoDbSecurityLevel

#Region " Public Shared Functions "

#Region " GetDataRow() Functions "

    ''' <summary>
    ''' Gets a specific row from the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="intSecurityLevelID">The primary key column SecurityLevelID</param>
    ''' <returns>A clsRalbetoDrSecurityLevel object or Nothing if the record does not exist</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal intSecurityLevelID As Integer) As clsRalbetoDrSecurityLevel

        ' Stays Nothing when no row has this ID. That is how callers tell a missing ID from a
        ' failure, since failures always throw.
        Dim drDataRow As clsRalbetoDrSecurityLevel = Nothing

        ' The ThreadAbortException catch must stay ahead of the general one. Otherwise an abort
        ' would be caught as Exception and come back wrapped in an ApplicationException. Every
        ' other failure, including a SqlException after the 15 second timeout, is rethrown as
        ' ApplicationException with the original kept as InnerException.
        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" & _
                                    " WHERE [SecurityLevelID] = @SecurityLevelID"
            ' The Using blocks dispose the command and adapter but never the connection, which
            ' belongs to the caller. Fill opens a closed connection and closes it again afterward,
            ' and leaves an already open one open.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDtSecurityLevel DataTable
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' The DirectCast below depends on this typed table creating
                    ' clsRalbetoDrSecurityLevel rows; if it does not, the InvalidCastException comes
                    ' back wrapped by the catch. When the query returns more than one row, only
                    ' the first is kept.
                    Using dtSecurityLevel As New clsRalbetoDtSecurityLevel

                        'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDtSecurityLevel DataTable
                        sdaAdapter.Fill(dtSecurityLevel)

                        'If a row was retrieved
                        If (dtSecurityLevel.Rows.Count > 0) Then

                            'Get the data row reference from the clsRalbetoDtSecurityLevel DataTable
                            drDataRow = DirectCast(dtSecurityLevel.Rows(0), clsRalbetoDrSecurityLevel)

                        End If

                    End Using

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return drDataRow

    End Function

#End Region

#Region " GetDataTable() Functions "

    ''' <summary>
    ''' Gets all rows from the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <returns>A DataTable filled with the data retrieved</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtSecurityLevel

        ' Assigned only inside the Using block. Every path that skips the assignment throws, so
        ' the Return always gives a table, empty rather than Nothing when no rows exist.
        Dim dtDataTable As clsRalbetoDtSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDtSecurityLevel DataTable
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDtSecurityLevel DataTable
                    dtDataTable = New clsRalbetoDtSecurityLevel
                    sdaAdapter.Fill(dtDataTable)

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dtDataTable

    End Function

    ''' <summary>
    ''' Same query as GetDataTable plus a validated sort. An empty or invalid strOrderBy throws
    ''' before the command is created.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtSecurityLevel

        Dim dtDataTable As clsRalbetoDtSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" & _
                                    " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDtSecurityLevel DataTable
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDtSecurityLevel DataTable
                    dtDataTable = New clsRalbetoDtSecurityLevel
                    sdaAdapter.Fill(dtDataTable)

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dtDataTable

    End Function

    ''' <summary>
    ''' Gets one or more rows from the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <returns>A clsRalbetoDtSecurityLevel filled with the data retrieved</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSecurityLevel

        ' Same filter rules as the loop in GetDataTableLike, except that every parameter, string
        ' or not, is compared with "=".
        Dim dtDataTable As clsRalbetoDtSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strWhere As New List(Of String)
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            ' Each parameter's name also names the column it filters, so parameters must be named
            ' after real columns of SecurityLevel. A name that is not a column only fails when SQL
            ' Server runs the command. With no parameters the loop adds nothing and every row is
            ' returned.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This check runs before the command is built, so a name without a leading '@'
                ' throws through the catch below and nothing reaches the server.
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends to get the column. Example:
                ' "@SecurityLevelActive" becomes "[SecurityLevelActive] = @SecurityLevelActive". A
                ' DBNull value gives "= NULL", which matches no rows under SQL Server's default
                ' ANSI_NULLS setting.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter. Example with
            ' two: " WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelActive] =
            ' @SecurityLevelActive".
            If (strWhere.Count > 0) Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' The caller's SqlParameter objects are added to this command's collection. ADO.NET
            ' refuses to add a parameter that already belongs to another command's collection, so
            ' each call needs fresh parameter objects.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDtSecurityLevel DataTable
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDtSecurityLevel DataTable
                    dtDataTable = New clsRalbetoDtSecurityLevel
                    sdaAdapter.Fill(dtDataTable)

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dtDataTable

    End Function

    ''' <summary>
    ''' Combines the parameter filter of GetDataTable with the checked sort of GetDataTableSort. The
    ''' parameter rules there apply unchanged here.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSecurityLevel

        Dim dtDataTable As clsRalbetoDtSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strWhere As New List(Of String)
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (strWhere.Count > 0) Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' ORDER BY has to follow the optional WHERE. The sort text is checked here, before the
            ' command exists, so a bad sort sends nothing to the server.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDtSecurityLevel DataTable
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDtSecurityLevel DataTable
                    dtDataTable = New clsRalbetoDtSecurityLevel
                    sdaAdapter.Fill(dtDataTable)

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dtDataTable

    End Function

    ''' <summary>
    ''' Gets one or more rows from the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <returns>A clsRalbetoDtSecurityLevel filled with the data retrieved</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSecurityLevel

        ' Like GetDataTable with parameters, except that string values are matched with LIKE. The
        ' same naming and '@' rules apply.
        Dim dtDataTable As clsRalbetoDtSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strWhere As New List(Of String)
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator follows the runtime type of Value. A String gets LIKE, so '%', '_'
                ' and '[' in it act as pattern characters. Any other type, including DBNull, gets
                ' an exact "=". Example: "@SecurityLevelDescription" set to "Op%" matches every
                ' description starting with "Op".
                If (TypeOf ((spParam.Value)) Is String) Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as an Integer for SecurityLevelID, are compared
                    ' exactly, as in GetDataTable.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (strWhere.Count > 0) Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDtSecurityLevel DataTable
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDtSecurityLevel DataTable
                    dtDataTable = New clsRalbetoDtSecurityLevel
                    sdaAdapter.Fill(dtDataTable)

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dtDataTable

    End Function

    ''' <summary>
    ''' Pattern filter as in GetDataTableLike, followed by a checked ORDER BY. A bad sort throws
    ''' before any parameter is attached.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSecurityLevel

        Dim dtDataTable As clsRalbetoDtSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strWhere As New List(Of String)
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If (TypeOf ((spParam.Value)) Is String) Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (strWhere.Count > 0) Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDtSecurityLevel DataTable
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDtSecurityLevel DataTable
                    dtDataTable = New clsRalbetoDtSecurityLevel
                    sdaAdapter.Fill(dtDataTable)

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dtDataTable

    End Function

    ''' <summary>
    ''' Same filter as GetDataRow, but an unknown ID gives an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal intSecurityLevelID As Integer) As clsRalbetoDtSecurityLevel

        Dim dtDataTable As clsRalbetoDtSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" & _
                                    " WHERE [SecurityLevelID] = @SecurityLevelID"
            ' AddWithValue infers the parameter type from the Integer argument, so the ID is sent
            ' as int.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDtSecurityLevel DataTable
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDtSecurityLevel DataTable
                    dtDataTable = New clsRalbetoDtSecurityLevel
                    sdaAdapter.Fill(dtDataTable)

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dtDataTable

    End Function

    ''' <summary>
    ''' The sort is still required and still checked, even though the filter selects a single ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal intSecurityLevelID As Integer) As clsRalbetoDtSecurityLevel

        Dim dtDataTable As clsRalbetoDtSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" & _
                                    " WHERE [SecurityLevelID] = @SecurityLevelID" & _
                                    " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDtSecurityLevel DataTable
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDtSecurityLevel DataTable
                    dtDataTable = New clsRalbetoDtSecurityLevel
                    sdaAdapter.Fill(dtDataTable)

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dtDataTable

    End Function

#End Region

#Region " GetDataSet() Functions "

    ''' <summary>
    ''' Gets all rows from the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <returns>A DataSet filled with the data retrieved</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsSecurityLevel

        ' Assigned only inside the Using block. Failures throw, so the returned DataSet is never
        ' Nothing; with no rows its SecurityLevel table is simply empty.
        Dim dsDataSet As clsRalbetoDsSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDsSecurityLevel DataSet
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDsSecurityLevel DataSet
                    dsDataSet = New clsRalbetoDsSecurityLevel()
                    ' With no table mappings set, Fill loads rows into the DataSet table named
                    ' "SecurityLevel" and creates it if absent. The name has to match the typed
                    ' DataSet's table, or the rows land in a new plain table instead.
                    sdaAdapter.Fill(dsDataSet, "SecurityLevel")

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dsDataSet

    End Function

    ''' <summary>
    ''' Same as GetDataSet plus a checked sort. An invalid strOrderBy throws before the command is
    ''' built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsSecurityLevel

        Dim dsDataSet As clsRalbetoDsSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" & _
                                    " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDsSecurityLevel DataSet
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDsSecurityLevel DataSet
                    dsDataSet = New clsRalbetoDsSecurityLevel()
                    sdaAdapter.Fill(dsDataSet, "SecurityLevel")

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dsDataSet

    End Function

    ''' <summary>
    ''' Gets one or more rows from the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <returns>A clsRalbetoDsSecurityLevel filled with the data retrieved</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel

        Dim dsDataSet As clsRalbetoDsSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strWhere As New List(Of String)
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            ' Same rules as in GetDataTable: each name doubles as the column, needs a leading '@',
            ' and the conditions are ANDed.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (strWhere.Count > 0) Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDsSecurityLevel DataSet
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDsSecurityLevel DataSet
                    dsDataSet = New clsRalbetoDsSecurityLevel()
                    sdaAdapter.Fill(dsDataSet, "SecurityLevel")

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dsDataSet

    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel

        Dim dsDataSet As clsRalbetoDsSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strWhere As New List(Of String)
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            ' Parameter names map to columns as in GetDataTable. The sort is appended after the
            ' WHERE and checked first.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (strWhere.Count > 0) Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDsSecurityLevel DataSet
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDsSecurityLevel DataSet
                    dsDataSet = New clsRalbetoDsSecurityLevel()
                    sdaAdapter.Fill(dsDataSet, "SecurityLevel")

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dsDataSet

    End Function

    ''' <summary>
    ''' Gets one or more rows from the table
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <returns>A clsRalbetoDsSecurityLevel filled with the data retrieved</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel

        Dim dsDataSet As clsRalbetoDsSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strWhere As New List(Of String)
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values use LIKE and other types use "=", as in GetDataTableLike.
                If (TypeOf ((spParam.Value)) Is String) Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (strWhere.Count > 0) Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDsSecurityLevel DataSet
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDsSecurityLevel DataSet
                    dsDataSet = New clsRalbetoDsSecurityLevel()
                    sdaAdapter.Fill(dsDataSet, "SecurityLevel")

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dsDataSet

    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSecurityLevel

        Dim dsDataSet As clsRalbetoDsSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strWhere As New List(Of String)
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"
            ' Pattern filter as in GetDataTableLike, then the checked ORDER BY. The parameters
            ' become part of this command and cannot be added to another one.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If (TypeOf ((spParam.Value)) Is String) Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (strWhere.Count > 0) Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDsSecurityLevel DataSet
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDsSecurityLevel DataSet
                    dsDataSet = New clsRalbetoDsSecurityLevel()
                    sdaAdapter.Fill(dsDataSet, "SecurityLevel")

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dsDataSet

    End Function

    ''' <summary>
    ''' An unknown ID gives a DataSet whose SecurityLevel table is empty, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal intSecurityLevelID As Integer) As clsRalbetoDsSecurityLevel

        Dim dsDataSet As clsRalbetoDsSecurityLevel

        Try

            'Initialize the command text and create a new SqlCommand object
            Dim strSql As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]" & _
                                    " WHERE [SecurityLevelID] = @SecurityLevelID"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                'Set the command timeout to 15 seconds
                scmCommand.CommandTimeout = 15

                'Add the parameters to the SqlCommand object
                scmCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                'Create a SqlDataAdapter object and use it to fill the clsRalbetoDsSecurityLevel DataSet
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    'Call the Fill method of the SqlDataAdapter object to fill the clsRalbetoDsSecurityLevel DataSet
                    dsDataSet = New clsRalbetoDsSecurityLevel()
                    sdaAdapter.Fill(dsDataSet, "SecurityLevel")

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException

            'Rethrow the ThreadAbortException
            Throw

        Catch exError As Exception

            'Rethrow the exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table ""SecurityLevel"": " & exError.Message, exError)

        End Try

        'Return the data
        Return dsDataSet

    End Function

#End Region

#End Region

    ''' <summary>
    ''' Checks that a sort expression only names columns of the table, each optionally followed by ASC or DESC
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        ' Only these column names may appear in a sort expression. ValidateOrderBy hands back the
        ' caller's own text, which is pasted into the ORDER BY clause instead of being sent as a
        ' parameter, so this list is the only limit on what that clause can hold.
        Dim strColumns() As String = {"SecurityLevelID", "SecurityLevelDescription", "SecurityLevelActive"}
        Dim strDirections() As String = {"ASC", "DESC"}

        For Each strPart As String In Split(strOrderBy, ",")
            ' Splitting on spaces and tabs, with empty entries dropped, lets "SecurityLevelID
            ' ASC" pass. A blank part yields zero words and is rejected, so an empty strOrderBy or
            ' a trailing comma throws instead of leaving a bare ORDER BY.
            Dim strWords() As String = strPart.Trim.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Each part must be exactly one listed column, matched ignoring case and with square
            ' brackets stripped, optionally followed by ASC or DESC. A third word, an expression
            ' such as a function call, or an unlisted name fails. Example:
            ' "SecurityLevelDescription DESC, [SecurityLevelID]" passes as two parts.
            If (strWords.Length < 1) OrElse (strWords.Length > 2) OrElse _
               (Not strColumns.Contains(strWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase)) OrElse _
               (strWords.Length = 2 AndAlso Not strDirections.Contains(strWords(1), StringComparer.OrdinalIgnoreCase)) Then
                ' Every caller reaches this while still inside its Try block, so the caller's
                ' catch rethrows it as an ApplicationException with this one as the inner
                ' exception, and no SQL is sent.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The input is returned as written, not rebuilt, so the caller's casing and brackets reach
        ' the SQL unchanged.
        Return strOrderBy

    End Function

End Class
