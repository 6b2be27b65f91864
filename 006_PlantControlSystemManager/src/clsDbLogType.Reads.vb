Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbLogType

#Region "Select"

#Region "DataSet"

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves all data from the "LogType" table.
    ''' </summary>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataSet() As clsDsLogType
        Try
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            ' The connection is opened and disposed within this call, and the Using block closes
            ' it even when Fill throws. Nothing stays open once the data set is returned.
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    ' The timeout is in seconds and covers the query only. Opening the connection
                    ' is governed by the connection string.
                    SqlCommand.CommandTimeout = 30
                    Using da As New SqlDataAdapter(SqlCommand)
                        ' A new data set is created on every call; nothing is cached between
                        ' calls.
                        GetDataSet = New clsDsLogType()
                        ' Fill puts the rows into the data set table named "LogType", adding such
                        ' a table if the data set has none by that name.
                        da.Fill(GetDataSet, "LogType")
                    End Using
                End Using
                SqlConnection.Close()
            End Using
        Catch saExcept As ThreadAbortException
            ' ThreadAbortException is rethrown unwrapped, so an aborted thread is not reported as
            ' a data access error.
            Throw
        Catch except As Exception
            ' Every other failure, including connection, timeout and SQL errors, becomes an
            ' ApplicationException. Its message names the method and the table, and its inner
            ' exception is the original.
            Throw New ApplicationException( _
              "clsDbLogType.GetDataSet: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves all data from the "LogType" table using the specified sort 
    ''' string.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The data is returned in the sort order specified and is a comma 
    ''' delimited string containing column names, each optionally followed 
    ''' by the word "ASC" or "DESC" to specify the sort order.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks>
    ''' If ASC or DESC is omitted ASC is assumed.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
               ByVal strOrderBy As String) As clsDsLogType
        Try
            ' CheckLogTypeOrderBy runs inside the Try. An invalid sort string therefore reaches
            ' the caller wrapped in this method's ApplicationException, with the check's exception
            ' as the inner exception.
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType] " & _
               "ORDER BY " & CheckLogTypeOrderBy(strOrderBy)
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetDataSetSort = New clsDsLogType()
                        da.Fill(GetDataSetSort, "LogType")
                    End Using
                End Using
                SqlConnection.Close()
            End Using
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataSet: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table using the 
    ''' specified parameters for the WHERE clause values.
    ''' </summary>
    ''' <param name="aspParams">
    ''' One or more comma delimited parameters to specify records to retrieve.
    ''' Each parameter is a column and value pair in the format ([column name] 
    ''' = @[column name]). 
    ''' Example: [fldLogTypeID] = @fldLogTypeID.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks>
    ''' The number of column names and number of values must match and the 
    ''' values must be in the same order as the column names.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
           ByVal ParamArray aspParams() As SqlParameter) As clsDsLogType

        ' One condition is built per parameter, in the order the parameters are passed.
        Try
            Dim aList As New List(Of String)
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                ' Without the leading '@' the name would not work as a placeholder in the SQL
                ' text. This exception is caught below and comes back wrapped in the method's
                ' ApplicationException.
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends, so
                ' "@fldLogTypeID" gives "[fldLogTypeID] = @fldLogTypeID". Each parameter name must
                ' therefore match a LogType column apart from the '@'.
                aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            ' With no parameters the WHERE clause is left out and every row of the table is
            ' returned.
            If aList.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter passed.
                strSelect += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' A SqlParameter can belong to only one command's parameter collection at a
                    ' time. The objects passed in are attached to this command, and their names
                    ' must be the ones used in the WHERE text above.
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetDataSet = New clsDsLogType()
                        da.Fill(GetDataSet, "LogType")
                    End Using     ' Dispose of the SqlDataAdapter.
                End Using     ' Dispose of the SqlCommand.
                SqlConnection.Close()
            End Using     ' Dispose of the SqlConnection.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataSet: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table using the 
    ''' specified parameters for the WHERE clause and sort string values.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The data is returned in the sort order specified and is a comma 
    ''' delimited string containing column names, each optionally followed 
    ''' by the word "ASC" or "DESC" to specify the sort order.
    ''' </param>
    ''' <param name="aspParams">
    ''' One or more comma delimited parameters to specify records to retrieve.
    ''' Each parameter is a column and value pair in the format ([column name] 
    ''' = @[column name]). 
    ''' Example: [fldLogTypeID] = @fldLogTypeID.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks>
    ''' If ASC or DESC is omitted ASC is assumed.  The number of 
    ''' column names and number of values must match and the 
    ''' values must be in the same order as the column names.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
           ByVal strOrderBy As String, _
           ByVal ParamArray aspParams() As SqlParameter) As clsDsLogType
        ' The WHERE clause is built first and ORDER BY is appended after it. Swapping these steps
        ' would give SQL the server rejects.
        Try
            Dim aList As New List(Of String)
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If aList.Count > 0 Then
                strSelect += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after the filter has
            ' been built.
            strSelect += " ORDER BY " & CheckLogTypeOrderBy(strOrderBy)
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetDataSetSort = New clsDsLogType()
                        da.Fill(GetDataSetSort, "LogType")
                    End Using     ' Dispose of the SqlDataAdapter.
                End Using     ' Dispose of the SqlCommand.
                SqlConnection.Close()
            End Using     ' Dispose of the SqlConnection.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataSet: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table using the 
    ''' specified parameters for the WHERE clause values. 
    ''' </summary>
    ''' <param name="aspParams">
    ''' One or more comma delimited parameters to specify records to retrieve.
    ''' Each parameter is a column and value pair in the format ([column name] 
    ''' = @[column name]). 
    ''' Example: [fldLogTypeID] = @fldLogTypeID.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks>
    ''' SQL LIKE is used with string columns so wildcards can be used in the 
    ''' parameters.  The number of column names and number of values must  
    ''' match and the values must be in the same order as the column names.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataSetLike( _
           ByVal ParamArray aspParams() As SqlParameter) As clsDsLogType
        Try
            Dim aList As New List(Of String)
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If
                ' Only values of type String get LIKE, so % and _ in them act as wildcards. Every
                ' other value, including DBNull and Nothing, is compared with =. Example:
                ' "@fldLogTypeDescription" = "Alarm%" and "@fldLogTypeActive" = True give
                ' "[fldLogTypeDescription] LIKE @fldLogTypeDescription AND [fldLogTypeActive] =
                ' @fldLogTypeActive".
                If TypeOf sp.Value Is String Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSelect += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetDataSetLike = New clsDsLogType()
                        da.Fill(GetDataSetLike, "LogType")
                    End Using     ' Dispose of the SqlDataAdapter.
                End Using     ' Dispose of the SqlCommand.
                SqlConnection.Close()
            End Using     ' Dispose of the SqlConnection.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataSet: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table using the 
    ''' specified parameters for the WHERE clause and sort values.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The data is returned in the sort order specified and is a comma 
    ''' delimited string containing column names, each optionally followed 
    ''' by the word "ASC" or "DESC" to specify the sort order.
    ''' </param>
    ''' <param name="aspParams">
    ''' One or more comma delimited parameters to specify records to retrieve.
    ''' Each parameter is a column and value pair in the format ([column name] 
    ''' = @[column name]). 
    ''' Example: [fldLogTypeID] = @fldLogTypeID.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks>
    ''' If ASC or DESC is omitted, ASC is assumed.
    ''' SQL LIKE is used with string columns so wildcards can be used in the 
    ''' parameters. 
    ''' The number of column names and number of values 
    ''' must match and the values must be in the same order as the column 
    ''' names.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort( _
           ByVal strOrderBy As String, _
           ByVal ParamArray aspParams() As SqlParameter) As clsDsLogType
        ' The filter is built exactly as in GetDataSetLike; the sort string is then checked and
        ' appended after it.
        Try
            Dim aList As New List(Of String)
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If
                ' Only String values get LIKE; all other values, DBNull included, are compared
                ' with =. The choice is made per parameter, so one call can mix both kinds of
                ' condition.
                If TypeOf sp.Value Is String Then
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSelect += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after the filter has
            ' been built. An invalid sort string throws here, before any connection is opened.
            strSelect += " ORDER BY " & CheckLogTypeOrderBy(strOrderBy)
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetDataSetLikeSort = New clsDsLogType()
                        da.Fill(GetDataSetLikeSort, "LogType")
                    End Using     ' Dispose of the SqlDataAdapter.
                End Using     ' Dispose of the SqlCommand.
                SqlConnection.Close()
            End Using     ' Dispose of the SqlConnection.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataSet: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table using the 
    ''' specified parameters for the WHERE clause values.
    ''' </summary>
    ''' <param name="lngfldLogTypeID">
    ''' Required parameter to specify the record to retrieve.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
           ByVal lngfldLogTypeID As Long) As clsDsLogType
        Try
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType] " & _
               "WHERE [fldLogTypeID] = @fldLogTypeID"
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' AddWithValue takes its SQL type from the Long argument, so the ID is sent as
                    ' bigint.
                    SqlCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetDataSet = New clsDsLogType()
                        ' An ID with no matching row leaves the "LogType" table empty rather than
                        ' throwing.
                        da.Fill(GetDataSet, "LogType")
                    End Using
                End Using
                SqlConnection.Close()
            End Using
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataSet: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table using the 
    ''' specified parameters for the WHERE clause and sort string values.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The data is returned in the sort order specified and is a comma 
    ''' delimited string containing column names, each optionally followed 
    ''' by the word "ASC" or "DESC" to specify the sort order.
    ''' </param>
    ''' <param name="lngfldLogTypeID">
    ''' Required parameter to specify the record to retrieve.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks>
    ''' If ASC or DESC is omitted ASC is assumed.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
               ByVal strOrderBy As String, _
               ByVal lngfldLogTypeID As Long) As clsDsLogType
        Try
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType] " & _
               "WHERE [fldLogTypeID] = @fldLogTypeID " & _
               "ORDER BY " & CheckLogTypeOrderBy(strOrderBy)
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    ' AddWithValue sends the ID as bigint. Since at most the rows for that ID are
                    ' returned, the sort order matters only if the ID is not unique.
                    SqlCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetDataSetSort = New clsDsLogType()
                        da.Fill(GetDataSetSort, "LogType")
                    End Using
                End Using
                SqlConnection.Close()
            End Using
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataSet: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function
#End Region

#Region "GetRecord"
    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table using the 
    ''' specified parameters for the WHERE clause values.
    ''' </summary>
    ''' <param name="lngfldLogTypeID">
    ''' Required parameter to specify the record to retrieve.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetRecord( _
           ByVal lngfldLogTypeID As Long) As clsDsLogType
        Try
            ' This is the same query as GetDataSet(Long); only the method name in the error
            ' message differs.
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType] " & _
               "WHERE [fldLogTypeID] = @fldLogTypeID"
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetRecord = New clsDsLogType()
                        da.Fill(GetRecord, "LogType")
                    End Using     ' Dispose of the SqlDataAdapter.
                End Using     ' Dispose of the SqlCommand.
                SqlConnection.Close()
            End Using     ' Dispose of the SqlConnection.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetRecord: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table using the 
    ''' specified parameters for the WHERE clause values.
    ''' </summary>
    ''' <param name="aspParams">
    ''' One or more comma delimited parameters to specify records to retrieve.
    ''' Each parameter is a column and value pair in the format ([column name] 
    ''' = @[column name]). 
    ''' Example: [fldLogTypeID] = @fldLogTypeID.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks>
    ''' The number of column names and number of values must match and the 
    ''' values must be in the same order as the column names.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetRecord( _
           ByVal ParamArray aspParams() As SqlParameter) As clsDsLogType

        ' With no parameters, every row of the table is returned, not a single record.
        Try
            Dim aList As New List(Of String)
            ' This builds the same query as GetDataSet with parameters; only the method name in
            ' the error message differs.
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If
                aList.Add( _
                  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                  sp.ParameterName)
            Next
            If aList.Count > 0 Then
                strSelect += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetRecord = New clsDsLogType()
                        da.Fill(GetRecord, "LogType")
                    End Using     ' Dispose of the SqlDataAdapter.
                End Using     ' Dispose of the SqlCommand.
                SqlConnection.Close()
            End Using     ' Dispose of the SqlConnection.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetRecord: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table using the 
    ''' specified parameters for the WHERE clause values. 
    ''' </summary>
    ''' <param name="aspParams">
    ''' One or more comma delimited parameters to specify records to retrieve.
    ''' Each parameter is a column and value pair in the format ([column name] 
    ''' = @[column name]). 
    ''' Example: [fldLogTypeID] = @fldLogTypeID.
    ''' </param>
    ''' <returns>Data is returned in a clsDsLogType object.</returns>
    ''' <remarks>
    ''' SQL LIKE is used with string columns so wildcards can be used in the 
    ''' parameters.  The number of column names and number of values must  
    ''' match and the values must be in the same order as the column names.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetRecordLike( _
           ByVal ParamArray aspParams() As SqlParameter) As clsDsLogType

        ' With no parameters, every row of the table is returned. With string values, all rows
        ' matching the patterns are returned, not a single record.
        Try
            Dim aList As New List(Of String)
            ' This builds the same query as GetDataSetLike; only the method name in the error
            ' message differs.
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If
                ' Only String values get LIKE, so wildcards work on text columns. The ID and the
                ' active flag are compared with = when passed as non-string values.
                If TypeOf sp.Value Is String Then
                    aList.Add( _
                      "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                      sp.ParameterName)
                Else
                    aList.Add( _
                      "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                      sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSelect += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using SqlConnection As New SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                Using SqlCommand As New SqlCommand(strSelect, SqlConnection)
                    SqlCommand.CommandTimeout = 30
                    SqlCommand.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(SqlCommand)
                        GetRecordLike = New clsDsLogType()
                        da.Fill(GetRecordLike, "LogType")
                    End Using     ' Dispose of the SqlDataAdapter.
                End Using     ' Dispose of the SqlCommand.
                SqlConnection.Close()
            End Using     ' Dispose of the SqlConnection.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetRecord: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function
#End Region

#Region "GetDataRow"

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves all columns from the "LogType" table using the specified 
    ''' SqlConnection.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to the database.
    ''' </param>
    ''' <returns>
    ''' Returns the first row found as a clsDrLogType data row (subclass of 
    ''' a DataRow).  Returns Nothing if no matching row is found.
    ''' </returns>
    ''' <remarks>
    ''' The SqlConnection must be opened by the user.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
           ByVal scConnection As SqlConnection) As _
           clsDbLogType.clsDrLogType
        ' The result is set before the Try, so a query returning no rows yields Nothing.
        GetDataRow = Nothing
        Try
            ' Without a filter, this returns whichever row of the whole table the server sends
            ' first.
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            ' The caller's connection is used as given. When it is closed, Fill opens it for the
            ' query and closes it again; an open connection is left open.
            Using SqlCommand As New SqlCommand(strSelect, scConnection)
                SqlCommand.CommandTimeout = 30
                Using da As New SqlDataAdapter(SqlCommand)
                    Using dt As New clsDtLogType
                        da.Fill(dt)
                        ' Only the first row is kept. With no ORDER BY, which row comes first is
                        ' up to the server.
                        If dt.Rows.Count > 0 Then
                            ' The cast relies on clsDtLogType creating its rows as clsDrLogType.
                            GetDataRow = _
                              CType(dt.Rows(0), clsDrLogType)
                        End If
                    End Using     ' Dispose of the clsDtLogType.
                End Using     ' Dispose of the SqlDataAdapter.
            End Using     ' Dispose of the SqlCommand.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataRow: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table with  
    ''' the specified parameters for the WHERE clause values and 
    ''' using the specified SqlConnection.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to the database.
    ''' </param>
    ''' <param name="aspParams">
    ''' One or more comma delimited parameters to specify records to retrieve.
    ''' Each parameter is a column and value pair in the format ([column name] 
    ''' = @[column name]). 
    ''' Example: [fldLogTypeID] = @fldLogTypeID.
    ''' </param>
    ''' <returns>
    ''' Returns the first row found as a clsDrLogType data row (subclass of 
    ''' a DataRow).  Returns Nothing if no matching row is found.
    ''' </returns>
    ''' <remarks>
    ''' The SqlConnection must be opened by the user.  The number of column 
    ''' names and number of values must match and the values must be in the 
    ''' same order as the column names.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
           ByVal scConnection As SqlConnection, _
           ByVal ParamArray aspParams() As SqlParameter) As _
           clsDbLogType.clsDrLogType
        ' The result is set before the Try, so an empty result yields Nothing.
        GetDataRow = Nothing
        ' With an empty parameter list there is no WHERE clause, and the first row of the whole
        ' table is returned.
        Try
            Dim aList As New List(Of String)
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If
                aList.Add( _
                  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                  sp.ParameterName)
            Next
            If aList.Count > 0 Then
                strSelect += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The caller's connection is used as given and is left in the state Fill found it.
            Using SqlCommand As New SqlCommand(strSelect, scConnection)
                SqlCommand.CommandTimeout = 30
                SqlCommand.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(SqlCommand)
                    Using dt As New clsDtLogType
                        da.Fill(dt)
                        ' Only the first row is kept. When several rows match the filter, which
                        ' one comes first is up to the server.
                        If dt.Rows.Count > 0 Then
                            GetDataRow = _
                              CType(dt.Rows(0), clsDrLogType)
                        End If
                    End Using     ' Dispose of the clsDtLogType.
                End Using     ' Dispose of the SqlDataAdapter.
            End Using     ' Dispose of the SqlCommand.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataRow: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a subset of data from the "LogType" table with  
    ''' the specified parameters for the WHERE clause values and 
    ''' using the specified SqlConnection.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to the database.
    ''' </param>
    ''' <param name="aspParams">
    ''' One or more comma delimited parameters to specify records to retrieve.
    ''' Each parameter is a column and value pair in the format ([column name] 
    ''' = @[column name]). 
    ''' Example: [fldLogTypeID] = @fldLogTypeID.
    ''' </param>
    ''' <returns>
    ''' Returns the first row found as a clsDrLogType data row (subclass of 
    ''' a DataRow).  Returns Nothing if no matching row is found.
    ''' </returns>
    ''' <remarks>
    ''' The SqlConnection must be opened by the user.  SQL LIKE is used with
    ''' string columns so wildcards can be used in the parameters.  The  
    ''' number of column names and number of values must match and the  
    ''' values must be in the same order as the column names.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataRowLike( _
           ByVal scConnection As SqlConnection, _
           ByVal ParamArray aspParams() As SqlParameter) As _
           clsDbLogType.clsDrLogType
        ' The result is set before the Try, so an empty result yields Nothing.
        GetDataRowLike = Nothing
        Try
            Dim aList As New List(Of String)
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            For Each sp As SqlParameter In aspParams
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                End If
                ' Only String values get LIKE; every other value is compared with =. If more than
                ' one row matches the pattern, only the first is returned below.
                If TypeOf sp.Value Is String Then
                    aList.Add( _
                      "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                      sp.ParameterName)
                Else
                    aList.Add( _
                      "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                      sp.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSelect += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The caller's connection is used as given and is left in the state Fill found it.
            Using SqlCommand As New SqlCommand(strSelect, scConnection)
                SqlCommand.CommandTimeout = 30
                SqlCommand.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(SqlCommand)
                    Using dt As New clsDtLogType
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            GetDataRowLike = _
                              CType(dt.Rows(0), clsDrLogType)
                        End If
                    End Using     ' Dispose of the clsDtLogType.
                End Using     ' Dispose of the SqlDataAdapter.
            End Using     ' Dispose of the SqlCommand.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataRow: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves all columns from the "LogType" table with  
    ''' the specified parameter for the WHERE clause value and using the 
    ''' specified SqlConnection.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to the database.
    ''' </param>
    ''' <param name="lngfldLogTypeID">
    ''' Required parameter to specify the record to retrieve.
    ''' </param>
    ''' <returns>
    ''' Returns the first row found as a clsDrLogType data row (subclass of 
    ''' a DataRow).  Returns Nothing if no matching row is found.
    ''' </returns>
    ''' <remarks>
    ''' The SqlConnection must be opened by the user.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
           ByVal scConnection As SqlConnection, _
           ByVal lngfldLogTypeID As Long) As _
           clsDbLogType.clsDrLogType
        ' The result is set before the Try, so an unmatched ID yields Nothing.
        GetDataRow = Nothing
        Try
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType] " & _
               "WHERE [fldLogTypeID] = @fldLogTypeID"
            Using SqlCommand As New SqlCommand(strSelect, scConnection)
                SqlCommand.CommandTimeout = 30
                ' AddWithValue sends the ID as bigint, taking the type from the Long argument.
                SqlCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                Using da As New SqlDataAdapter(SqlCommand)
                    Using dt As New clsDtLogType
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            GetDataRow = _
                              CType(dt.Rows(0), clsDrLogType)
                        End If
                    End Using     ' Dispose of the clsDtLogType.
                End Using     ' Dispose of the SqlDataAdapter.
            End Using     ' Dispose of the SqlCommand.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataRow: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function
#End Region

#Region "GetDataTable"

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves all columns from the "LogType" table using the specified 
    ''' SqlConnection.
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection to the database.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtLogType data table, which is empty if no row is found.
    ''' </returns>
    ''' <remarks>
    ''' The SqlConnection must be opened by the user.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
           ByVal scConnection As SqlConnection) As _
           clsDbLogType.clsDtLogType
        Try
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType]"
            ' The caller's connection is used as given. When it is closed, Fill opens it for the
            ' query and closes it again.
            Using SqlCommand As New SqlCommand(strSelect, scConnection)
                SqlCommand.CommandTimeout = 30
                Using da As New SqlDataAdapter(SqlCommand)
                    ' The table is created before Fill, so the caller gets an empty table, not
                    ' Nothing, when the table has no rows.
                    GetDataTable = New clsDtLogType()
                    da.Fill(GetDataTable)
                End Using     ' Dispose of the SqlDataAdapter.
            End Using     ' Dispose of the SqlCommand.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataTable: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves all columns from the "LogType" table using the specified 
    ''' sort string and SqlConnection.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The data is returned in the sort order specified and is a comma 
    ''' delimited string containing column names, each optionally followed 
    ''' by the word "ASC" or "DESC" to specify the sort order.
    ''' </param>
    ''' <param name="scConnection">
    ''' SqlConnection to the database.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtLogType data table, which is empty if no row is found.
    ''' </returns>
    ''' <remarks>
    ''' The SqlConnection must be opened by the user.  If ASC or DESC 
    ''' is omitted ASC is assumed.
    ''' </remarks>
    ''' -----------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
           ByVal strOrderBy As String, _
           ByVal scConnection As SqlConnection) As _
           clsDbLogType.clsDtLogType
        Try
            ' The sort check runs inside the Try, so an invalid sort string comes back wrapped in
            ' this method's ApplicationException.
            Dim strSelect As String = _
               "SELECT " & _
               "[fldLogTypeID], " & _
               "[fldLogTypeDescription], " & _
               "[fldLogTypeActive] " & _
               "FROM [LogType] " & _
               "ORDER BY " & CheckLogTypeOrderBy(strOrderBy)
            Using SqlCommand As New SqlCommand(strSelect, scConnection)
                SqlCommand.CommandTimeout = 30
                Using da As New SqlDataAdapter(SqlCommand)
                    ' The table is created before Fill, so an empty LogType table yields an empty
                    ' result rather than Nothing.
                    GetDataTableSort = New clsDtLogType()
                    da.Fill(GetDataTableSort)
                End Using     ' Dispose of the SqlDataAdapter.
            End Using     ' Dispose of the SqlCommand.
        Catch saExcept As ThreadAbortException
            Throw
        Catch except As Exception
            Throw New ApplicationException( _
              "clsDbLogType.GetDataTable: " & _
              "Error retrieving data from table ""LogType"": " & _
               except.Message, _
              except)
        End Try
    End Function

#End Region

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Checks that the sort string only holds columns of the "LogType" table,
    ''' each optionally followed by "ASC" or "DESC".
    ''' </summary>
    ''' -----------------------------------------------------------------------
    Private Shared Function CheckLogTypeOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return "(SELECT NULL)"
        End If
        ' Each comma-separated part is checked on its own. A part is one LogType column, bracketed
        ' or not, optionally prefixed with the table name and optionally followed by ASC or DESC.
        ' For example, "fldLogTypeDescription DESC, [LogType].[fldLogTypeID]" passes on both
        ' parts. A trailing comma leaves an empty part, which fails and throws.
        For Each strPart As String In strOrderBy.Split(","c)
            ' IgnoreCase lets "asc", "logtype" and "FLDLOGTYPEID" match as well. The anchors ^ and
            ' $ make the whole part match, so a valid column followed by any other text is
            ' rejected.
            If Not Regex.IsMatch(strPart, _
                "^\s*(\[?LogType\]?\.)?\[?(fldLogTypeID|fldLogTypeDescription|fldLogTypeActive)\]?(\s+(ASC|DESC))?\s*$", _
                RegexOptions.IgnoreCase) Then
                ' The message quotes the whole sort string, not only the part that failed.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The caller's string is returned unchanged rather than rebuilt from the matches. The
        ' ORDER BY clause therefore gets exactly the text passed in, once every part has matched.
        Return strOrderBy
    End Function

#End Region

End Class
