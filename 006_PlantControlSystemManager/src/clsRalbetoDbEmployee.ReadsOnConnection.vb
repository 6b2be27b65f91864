Partial Friend NotInheritable Class clsRalbetoDbEmployee

#Region " Standard DLookup Methods (added manually)"

#Region " DLookup Sub (1) "
    ''' <summary>
    ''' Retrieves an object containing all records from the [Employee]
    ''' table in the [RALBETO] database.
    ''' </summary>
    ''' <returns>clsRalbetoDsEmployee</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsEmployee
        Dim strSql As String
        Dim asWhere As New List(Of String)
        Dim dsEmployee As clsRalbetoDsEmployee

        ' The first handler rethrows a thread abort unchanged so that the general handler below
        ' does not wrap it in an ApplicationException.
        Try
            ' Get records with parameter(s) defined in aspParams.
            strSql = _
                "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"
            ' Each parameter name is used both as the column name and as the placeholder. For
            ' example, a parameter named "@EmployeeLastName" with the value "Sm%" adds the
            ' condition [EmployeeLastName] LIKE @EmployeeLastName. Every name without its '@' must
            ' therefore be a column of [Employee].
            For Each oParam As SqlClient.SqlParameter In aspParams
                ' Without the leading '@' the condition would read [EmployeeID] = EmployeeID,
                ' which compares the column with itself instead of with the value. The check
                ' rejects such a name before any connection is opened.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & oParam.ParameterName)
                End If
                ' Only String values get LIKE, so % and _ inside the value act as wildcards.
                ' Numbers, booleans, dates and DBNull.Value get '='. Under SQL Server's default
                ' ANSI_NULLS setting, '=' against DBNull.Value matches no row.
                If TypeOf oParam.Value Is String Then
                    asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
                Else
                    asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter. With no
            ' parameters there is no WHERE clause and every row of [Employee] is returned.
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Execute SQL command to fill dataset
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' This method opens its own connection from Connection.RalbetoConnectionString instead
                ' of taking one from the caller, so callers never manage it.
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' Fifteen seconds is half the ADO.NET default of 30. A slower query raises a
                    ' SqlException, which the general handler wraps.
                    scCommand.CommandTimeout = 15
                    ' AddRange attaches the caller's SqlParameter objects themselves. A
                    ' SqlParameter can belong to only one parameter collection, so the same
                    ' objects cannot be passed to a second call; build new ones each time.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsEmployee = New clsRalbetoDsEmployee
                        ' The name "Employee" must match the typed dataset's table. Otherwise Fill
                        ' adds a separate untyped table and the typed one stays empty.
                        sdAdapter.Fill(dsEmployee, "Employee")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            ' Every other failure reaches the caller as an ApplicationException with the original
            ' as InnerException. This includes the missing '@' error thrown above, which ends up
            ' wrapped a second time.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetRecord: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        ' A new dataset is built on each call. When nothing matches, its Employee table is empty.
        Return dsEmployee

    End Function

#End Region

#End Region

    ' *****************************************************************************
    ' * Typed Datarow data access functions for table [Employee]
    ' *****************************************************************************

#Region "DLookup Functions (8)"

#Region " DLookup Function (1 of 8)"
    ''' <summary>
    ''' Retrieves the first record in the [Employee] table.
    ''' </summary>
    ''' <returns>clsRalbetoDrEmployee</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrEmployee

        ' Stays Nothing when [Employee] has no rows, so callers must test for Nothing before using
        ' the result.
        Dim oDataRow As clsRalbetoDrEmployee = Nothing
        Try
            ' strSQL string will contain the SQL statement that retrieves the values.
            ' It begins with the SELECT keyword, and then indicates which columns 
            ' from the [Employee] table will be retrieved.
            ' E.g. SELECT [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...: SELECTS THE COLUMNS [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"

            ' Next, execute the command and fill a strongtyped datatable
            ' (based on the Employee table using the SqlAdapter).
            ' the "Using" statements assure that the database objects are disposed
            ' after use. Using statements work only for objects having the 
            ' Idisposed interface (i.e. database objects).
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' Fifteen seconds instead of the default 30. A timeout surfaces as the wrapped
                ' ApplicationException below.
                scCommand.CommandTimeout = 15
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtEmployee As New clsRalbetoDtEmployee
                        ' Fill opens scConnection when it is closed and closes it again
                        ' afterwards, while an open connection is left open. The whole table is
                        ' read even though only one row is kept.
                        sdAdapter.Fill(dtEmployee)
                        If dtEmployee.Rows.Count > 0 Then
                            ' No ORDER BY is given, so which row comes first is left to SQL Server
                            ' and can change between calls. The cast relies on clsRalbetoDtEmployee
                            ' creating rows of type clsRalbetoDrEmployee.
                            oDataRow = CType(dtEmployee.Rows(0), clsRalbetoDrEmployee)
                        End If
                    End Using
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            ' Any failure, including a closed connection that cannot be opened, is rethrown as an
            ' ApplicationException carrying the original exception.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try
        Return oDataRow

    End Function    ' clsRalbetoDbEmployee.GetDataRow(scConnection)
#End Region

#Region " DLookup Function (2 of 8)"
    ''' <summary>
    ''' Retrieves the first record of the [Employee] table, based on
    ''' the values passed in the ParamArray aspParams(). This 
    ''' consists of a variable list of SqlParameter elements, each of
    ''' which contain a field name from the [Employee] table,
    ''' and the value of the field that should be searched on.
    ''' </summary>
    ''' <returns>clsRalbetoDrEmployee</returns>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrEmployee

        ' Stays Nothing when no row matches all parameters.
        Dim oDataRow As clsRalbetoDrEmployee = Nothing
        Try
            ' strSQL string will contain the SQL statement that retrieves the values.
            ' It begins with the SELECT keyword, and then indicates which columns 
            ' from the [Employee] table will be retrieved.
            ' E.g. SELECT [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...: SELECTS THE COLUMNS [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"

            Dim asWhere As New List(Of String)
            ' For example, "@EmployeeCode" with the value "A12" becomes [EmployeeCode] =
            ' @EmployeeCode. Here strings are compared with '=', not LIKE, so % and _ are matched
            ' literally.
            For Each oParam As SqlClient.SqlParameter In aspParams
                ' A name without '@' would turn the condition into a comparison of the column with
                ' itself, which holds for every non-null row.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & oParam.ParameterName)
                End If
                'the list of parameters defines the where clause, separated by spaces (which will be
                ' translated into AND statements) 
                asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
            Next
            ' All conditions must hold. With an empty aspParams there is no WHERE clause, and the
            ' first row of the whole table is returned.
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Next, execute the command and fill a strongtyped datatable (based on the Employee 
            ' table using the SqlAdapter). The "Using" statements assure that the database objects are disposed
            ' after use. Using statements work only for objects having the 
            ' Idisposed interface (i.e. database objects).
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' These SqlParameter objects now belong to this command's collection and cannot be
                ' added to another command, so reuse across calls fails.
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtEmployee As New clsRalbetoDtEmployee
                        sdAdapter.Fill(dtEmployee)
                        If dtEmployee.Rows.Count > 0 Then
                            ' When several rows match, only the first is kept, and no ORDER BY
                            ' decides which one it is.
                            oDataRow = CType(dtEmployee.Rows(0), clsRalbetoDrEmployee)
                        End If
                    End Using
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try
        ' Nothing means no row matched.
        Return oDataRow

    End Function    ' clsRalbetoDbEmployee.GetDataRow(scConnection, aspParams())
#End Region

#Region " DLookup Function (3 of 8)"
    ''' <summary>
    ''' Retrieves the first record of the [Employee] table, based on
    ''' the values passed in the ParamArray aspParams(). This 
    ''' consists of a variable list of SqlParameter elements, each of
    ''' which contain a field name from the [Employee] table,
    ''' and the value of the field that should be searched on.
    ''' </summary>
    ''' <returns>clsRalbetoDrEmployee</returns>
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrEmployee

        ' Stays Nothing when no row matches the patterns.
        Dim oDataRow As clsRalbetoDrEmployee = Nothing
        Try
            ' strSQL string will contain the SQL statement that retrieves the values.
            ' It begins with the SELECT keyword, and then indicates which columns 
            ' from the [Employee] table will be retrieved.
            ' E.g. SELECT [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...: SELECTS THE COLUMNS [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"

            Dim asWhere As New List(Of String)
            ' A String value makes its condition a LIKE, so one call may match several rows.
            For Each oParam As SqlClient.SqlParameter In aspParams
                ' Without the '@' the placeholder would be read as the column itself, and the
                ' condition would no longer use the value.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & oParam.ParameterName)
                End If
                'if the where clause contains a String field to search on,
                'this may have multiple matches.
                ' In that case, we need to use LIKE instead of the = sign.  Otherwise.
                ' constuct the Where clause with an equals sign (=).
                'the list of parameters defines the where clause, separated by spaces (which will be
                ' translated into AND statements) 
                If TypeOf (oParam.Value) Is String Then
                    ' The value is a LIKE pattern. "Jo%" matches every value starting with "Jo",
                    ' and a value without % or _ behaves much like '='.
                    asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
                Else
                    ' Non-string values, including DBNull.Value, use '='. A DBNull.Value
                    ' comparison matches no row under the default ANSI_NULLS setting.
                    asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
                End If
            Next
            ' Example: "@EmployeeInactive" = False and "@EmployeeLastName" = "S%" give WHERE
            ' [EmployeeInactive] = @EmployeeInactive AND [EmployeeLastName] LIKE
            ' @EmployeeLastName.
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Next, execute the command and fill a strongtyped datatable (based on the Employee 
            ' table using the SqlAdapter). The "Using" statements assure that the database objects are disposed
            ' after use. Using statements work only for objects having the 
            ' Idisposed interface (i.e. database objects).
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's parameters become part of this command and cannot be added to
                ' another command afterwards.
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtEmployee As New clsRalbetoDtEmployee
                        sdAdapter.Fill(dtEmployee)
                        If dtEmployee.Rows.Count > 0 Then
                            ' A pattern often matches many rows. Only the first is returned, and
                            ' without ORDER BY which one comes first is not fixed.
                            oDataRow = CType(dtEmployee.Rows(0), clsRalbetoDrEmployee)
                        End If
                    End Using
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try
        Return oDataRow

    End Function    ' clsRalbetoDbEmployee.GetDataRowLike(scConnection, aspParams())
#End Region

#Region " DLookup Function (4 of 8)"
    ''' <summary>
    ''' Retrieves a record from the [Employee] table, which is defined by the primary key fields.
    ''' </summary>
    ''' <param name="intEmployeeID" type="Int32">The value of the [EmployeeID] field in the [Employee] table.</param>
    ''' <returns>clsRalbetoDrEmployee</returns>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intEmployeeID As Integer) As clsRalbetoDrEmployee

        ' Stays Nothing when no row has this ID.
        Dim oDataRow As clsRalbetoDrEmployee = Nothing

        Try
            ' strSQL string will contain the SQL statement that retrieves the values.
            ' It begins with the SELECT keyword, and then indicates which columns 
            ' from the [Employee] table will be retrieved.
            '
            ' The WHERE statement will specify that the record wil only be retrieved
            ' when the primary key columns equals the values passed in the intEmployeeID parameters.
            ' The use of variables (starting with an @ sign) assures that the values
            ' are interpreted correctly and executes faster.
            ' The variable @EmployeeID will be instantiated with the AddWithValue statement.
            Dim strSql As String = _
                "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee] " & _
            "WHERE [EmployeeID] = @EmployeeID"

            ' Next, execute the command and fill a strongtyped datatable.
            ' the "Using" statements assure that the database objects are disposed
            ' after use. Using statements work only for objects having the 
            ' Idisposed interface (i.e. database objects).
            ' scCommand.parameters.addwithvalue instantiates the variables in the SqlCommand
            ' statement involved.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' AddWithValue with an Integer types the parameter as SQL int, so the comparison
                ' with [EmployeeID] needs no conversion.
                scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtEmployee As New clsRalbetoDtEmployee
                        sdAdapter.Fill(dtEmployee)
                        If dtEmployee.Rows.Count > 0 Then
                            ' Only the first row is returned even if more than one row shares the
                            ' ID.
                            oDataRow = CType(dtEmployee.Rows(0), clsRalbetoDrEmployee)
                        End If
                    End Using
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try
        ' Nothing means the ID was not found.
        Return oDataRow

    End Function    ' clsRalbetoDbEmployee.GetDataRow(scConnection, intEmployeeID)
#End Region

#End Region    ' Typed Datarow data access functions

    ' *****************************************************************************
    ' * Typed Datatable data access functions for table [Employee]
    ' *****************************************************************************

#Region "FillDataTable Functions (16)"

#Region " FillDataTable Function (1 of 16)"
    ''' <summary>
    ''' Retrieves a dataset with records from the [Employee] table.
    ''' </summary>
    ''' <returns>clsRalbetoDtEmployee</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtEmployee

        ' A new table is built per call. With no rows in [Employee] it is returned empty, never
        ' Nothing.
        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            ' strSQL string will contain the SQL statement that retrieves the values.
            ' It begins with the SELECT keyword, and then indicates which columns 
            ' from the [Employee] table will be retrieved.
            ' E.g. SELECT [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...: SELECTS THE COLUMNS [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"

            ' Next, execute the command and fill a strongtyped datatable
            ' (based on the Employee table using the SqlAdapter).
            ' the "Using" statements assure that the database objects are disposed
            ' after use. Using statements work only for objects having the 
            ' Idisposed interface (i.e. database objects).
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtEmployee = New clsRalbetoDtEmployee
                    ' Fill opens a closed scConnection for the duration of the call and closes it
                    ' again; an open one is left open.
                    sdAdapter.Fill(dtEmployee)
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        ' Rows come back in whatever order SQL Server returns them, since no ORDER BY is given.
        Return dtEmployee

    End Function    ' clsRalbetoDbEmployee.GetDataTable(scConnection)
#End Region

#Region " FillDataTable Function (2 of 16)"
    ''' <summary>
    ''' Retrieves a dataset with records from the [Employee] table,
    ''' sorted in the order specified in strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order of the records in the returned table.</param>
    ''' <returns>clsRalbetoDtEmployee</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtEmployee

        Dim dtEmployee As clsRalbetoDtEmployee
        ' strOrderBy is placed after ORDER BY as it is, so it must be valid sort text such as
        ' "[EmployeeLastName], [EmployeeFirstName] DESC".
        Try
            ' strSQL string will contain the SQL statement that retrieves the values.
            ' It begins with the SELECT keyword, and then indicates which columns 
            ' from the [Employee] table will be retrieved.
            ' E.g. SELECT [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...: SELECTS THE COLUMNS [EMPLOYEEID], [EMPLOYEEFIRSTNAME], ...
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee] " & _
            "ORDER BY " & OrderByTerm(strOrderBy)

            ' Next, execute the command and fill a strongtyped datatable
            ' (based on the Employee table using the SqlAdapter).
            ' the "Using" statements assure that the database objects are disposed
            ' after use. Using statements work only for objects having the 
            ' Idisposed interface (i.e. database objects).
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtEmployee = New clsRalbetoDtEmployee
                    ' The sort order of the query is kept as the row order of the returned table.
                    sdAdapter.Fill(dtEmployee)
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        Return dtEmployee

    End Function    ' clsRalbetoDbEmployee.GetDataTableSort(strOrderBy, scConnection)
#End Region

#Region " FillDataTable Function (3 of 16)"
    ''' <summary>
    ''' Retrieves a selection of records from the [Employee] table.
    ''' </summary>
    ''' <returns>clsRalbetoDtEmployee</returns>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtEmployee

        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"

            ' Each parameter adds [name] = @name, with strings compared exactly. All conditions
            ' are joined with AND.
            Dim asWhere As New List(Of String)
            For Each oParam As SqlClient.SqlParameter In aspParams
                ' Without the '@' the condition would compare the column with itself and ignore
                ' the value.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & oParam.ParameterName)
                End If
                'the list of parameters defines the where clause, separated by spaces (which will be
                ' translated into AND statements) 
                asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
            Next
            ' With no parameters every row of [Employee] is returned.
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The same SqlParameter objects cannot be passed to a later call, because they now
                ' belong to this command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtEmployee = New clsRalbetoDtEmployee
                    sdAdapter.Fill(dtEmployee)
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        ' An empty table, not Nothing, means no row matched.
        Return dtEmployee

    End Function    ' clsRalbetoDbEmployee.GetDataTable(scConnection, aspParams())
#End Region

#Region " FillDataTable Function (4 of 16)"
    ''' <summary>
    ''' Retrieves a selection of records from the [Employee] table, sorted in the
    ''' order specified in strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order of the records in the returned table.</param>
    ''' <returns>clsRalbetoDtEmployee</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtEmployee

        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"

            ' Strings are compared with '=' here, so % and _ in a value are not wildcards.
            Dim asWhere As New List(Of String)
            For Each oParam As SqlClient.SqlParameter In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & oParam.ParameterName)
                End If
                'the list of parameters defines the where clause, separated by spaces (which will be
                ' translated into AND statements) 
                asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
            Next
            ' WHERE must come before ORDER BY, which is why the sort is appended only after the
            ' conditions.
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            ' With no parameters the statement is the whole table sorted by strOrderBy. An empty
            ' strOrderBy leaves the rows unsorted.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' These parameters belong to this command once added, so they cannot be reused for
                ' another call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtEmployee = New clsRalbetoDtEmployee
                    sdAdapter.Fill(dtEmployee)
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        Return dtEmployee

    End Function    ' clsRalbetoDbEmployee.GetDataTableSort(strOrderBy, scConnection, aspParams())
#End Region

#Region " FillDataTable Function (5 of 16)"
    ''' <summary>
    ''' Retrieves a selection of records from the [Employee] table.
    ''' </summary>
    ''' <returns>clsRalbetoDtEmployee</returns>
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtEmployee

        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"

            ' A String value gives a LIKE condition and any other value gives '='. All conditions
            ' are joined with AND.
            Dim asWhere As New List(Of String)
            For Each oParam As SqlClient.SqlParameter In aspParams
                ' Without the '@' the placeholder would name the column itself, and the value
                ' would be ignored.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & oParam.ParameterName)
                End If
                'if the where clause contains a String field to search on,
                'this may have multiple matches.
                ' In that case, we need to use LIKE instead of the = sign.  Otherwise.
                ' constuct the Where clause with an equals sign (=).
                'the list of parameters defines the where clause, separated by spaces (which will be
                ' translated into AND statements) 
                If TypeOf (oParam.Value) Is String Then
                    ' The value is a pattern. "%son" matches every value ending in "son", and a
                    ' value without wildcards matches much like '='.
                    asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
                Else
                    ' DBNull.Value takes this branch, and '=' against it matches no row under the
                    ' default ANSI_NULLS setting.
                    asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's parameter objects become part of this command and cannot be added
                ' to another one.
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtEmployee = New clsRalbetoDtEmployee
                    sdAdapter.Fill(dtEmployee)
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        ' Returns an empty table when no row matches the patterns.
        Return dtEmployee

    End Function    ' clsRalbetoDbEmployee.GetDataTableLike(scConnection, aspParams())
#End Region

#Region " FillDataTable Function (6 of 16)"
    ''' <summary>
    ''' Retrieves a selection of records from the [Employee] table, sorted in the
    ''' order specified in strOrderBy.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order of the records in the returned table.</param>
    ''' <returns>clsRalbetoDtEmployee</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtEmployee

        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"

            ' Same rules as GetDataTableLike: LIKE for strings, '=' otherwise, all conditions
            ' joined with AND.
            Dim asWhere As New List(Of String)
            For Each oParam As SqlClient.SqlParameter In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & oParam.ParameterName)
                End If
                'if the where clause contains a String field to search on,
                'this may have multiple matches.
                ' In that case, we need to use LIKE instead of the = sign.  Otherwise.
                ' constuct the Where clause with an equals sign (=).
                'the list of parameters defines the where clause, separated by spaces (which will be
                ' translated into AND statements) 
                If TypeOf (oParam.Value) Is String Then
                    asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
                Else
                    asWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            ' Appended after WHERE because SQL requires ORDER BY last. An empty strOrderBy leaves
            ' the rows unsorted.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' These parameter objects are bound to this command from now on and cannot be
                ' reused in a second call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtEmployee = New clsRalbetoDtEmployee
                    sdAdapter.Fill(dtEmployee)
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        Return dtEmployee

    End Function    ' clsRalbetoDbEmployee.GetDataTableLikeSort(strOrderBy, scConnection, aspParams())
#End Region

#Region " FillDataTable Function (7 of 16)"
    ''' <summary>
    ''' Retrieves a selection of records from the [Employee] table.
    ''' </summary>
    ''' <param name="intEmployeeID" type="Int32">The value of the [EmployeeID] field in the [Employee] table.</param>
    ''' <returns>clsRalbetoDtEmployee</returns>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intEmployeeID As Integer) As clsRalbetoDtEmployee

        ' Holds at most the rows with the given ID. It is empty, not Nothing, when the ID does not
        ' exist, unlike GetDataRow, which returns Nothing.
        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' Typed as SQL int from the Integer argument.
                scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtEmployee = New clsRalbetoDtEmployee
                    sdAdapter.Fill(dtEmployee)
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        Return dtEmployee

    End Function    ' clsRalbetoDbEmployee.GetDataTable(scConnection, intEmployeeID)
#End Region

#Region " FillDataTable Function (8 of 16)"
    ''' <summary>
    ''' Retrieves a selection of records from the [Employee] table, sorted in the
    ''' order specified in strOrderBy.
    ''' </summary>
    ''' <param name="intEmployeeID" type="Int32">The value of the [EmployeeID] field in the [Employee] table.</param>
    ''' <param name="strOrderBy">The sort order of the records in the returned table.</param>
    ''' <returns>clsRalbetoDtEmployee</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intEmployeeID As Integer) As clsRalbetoDtEmployee

        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            ' The WHERE clause limits the result to one ID, so strOrderBy only orders rows that
            ' share that ID. An empty strOrderBy leaves the rows unsorted.
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee] WHERE [EmployeeID] = @EmployeeID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' Typed as SQL int from the Integer argument.
                scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtEmployee = New clsRalbetoDtEmployee
                    sdAdapter.Fill(dtEmployee)
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        Return dtEmployee

    End Function    ' clsRalbetoDbEmployee.GetDataTableSort(strOrderBy, scConnection, intEmployeeID)
#End Region

#End Region    ' Typed Datatable data access functions

    ' *****************************************************************************
    ' * Typed Dataset access function for table [Employee]
    ' *****************************************************************************

#Region "FillDataset Functions (1)"

    ''' <summary>
    ''' Retrieves an object containing all records from the [Employee]
    ''' table in the [RALBETO] database.
    ''' </summary>
    ''' <returns>clsRalbetoDsEmployee</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsEmployee

        ' Unlike GetRecordLike, this uses the caller's connection, which Fill opens and closes
        ' only if it was closed.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            ' strSql is a String containing the SQL statement to get the data from the database.
            ' First determine which table fields should be retrieved.
            ' (e.g. SELECT [EMPLOYEEID], [EMPLOYEEFIRSTNAME], [EMPLOYEELASTNAME],.....
            ' The field name should be encapsulated in square brackets ([]). This assures that 
            ' the SQL statement is processed correctly if the field names contain spaces.
            Dim strSql As String = "SELECT " & _
                "[EmployeeID], " & _
                "[EmployeeFirstName], " & _
                "[EmployeeLastName], " & _
                "[EmployeePhone], " & _
                "[EmployeePositionID], " & _
                "[EmployeeNote], " & _
                "[EmployeeInactive], " & _
                "[EmployeeDomainUser], " & _
                "[EmployeeMaster], " & _
                "[SecurityLevelID], " & _
                "[EmployeePasswordHash], " & _
                "[EmployeePasswordSalt], " & _
                "[EmployeeCode], " & _
                "[EmployeePassword] " & _
            "FROM [Employee]"

            ' Get data from database into strongly typed dataset
            ' the "Using" statements assure that the database objects are disposed
            ' after use. Using statements work only for objects having the 
            ' Idisposed interface (i.e. database objects).
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' Fifteen seconds instead of the default 30. A timeout is wrapped by the general
                ' handler below.
                scCommand.CommandTimeout = 15
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsEmployee = New clsRalbetoDsEmployee
                    ' The name "Employee" must match the typed dataset's table, or Fill adds a
                    ' separate untyped table and leaves the typed one empty.
                    sdAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using

        Catch eException As Threading.ThreadAbortException
            ' ignore error
            Throw
        Catch eException As Exception
            ' Failures reach the caller as an ApplicationException, with the original exception as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table """ & _
                "Employee" & """: " & _
                eException.Message, _
                eException)
        End Try

        ' Holds every row of [Employee]. With an empty table the Employee table is empty.
        Return dsEmployee

    End Function    ' clsRalbetoDbEmployee.GetDataSet(scConnection)

#End Region

End Class    ' clsRalbetoDbEmployee
