Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbEmployee

#Region "Select methods"


    ''' <summary>
    ''' Retrieves ordered list of all the Employee records.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsEmployee
        ' Returns every row of the table with no WHERE clause, so the result grows with the
        ' table. Every query in this class reads the same fourteen columns, including the
        ' hash, salt, code and password columns.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            ' strOrderBy is pasted into the SQL text as it stands and is not sent as a
            ' parameter, so it must already be a valid ORDER BY list such as
            ' "[EmployeeLastName], [EmployeeFirstName]".
            Dim strSql As String

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] ORDER BY " _
                & OrderByTerm(strOrderBy)

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                ' Fifteen seconds, half the SqlCommand default of thirty. A longer query fails
                ' with a timeout SqlException, which is wrapped like any other error.
                scComm.CommandTimeout = 15
                ' Fill opens the connection when it is closed and closes it again afterwards.
                ' An already open connection is left open, so the caller keeps control of its
                ' lifetime.
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    ' Rows go into the typed table named "Employee". Under a name the data set
                    ' does not already hold, Fill would add a new untyped table instead.
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            ' Caught ahead of the general handler so a thread abort passes through as itself
            ' and is not wrapped in the ApplicationException.
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function

    ''' <summary>
    ''' Retrieves list of Employee records filtered by given criteria.
    ''' </summary>
    ''' <remarks>
    ''' <para>This signature of the GetDataSet function accepts an array of <see cref="SqlParameter"/> objects
    ''' that are used to filter the result list.</para>
    ''' </remarks>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">List of filter parameters and their values.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataSet"]/*'/>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' Each parameter becomes one equality test and the tests are joined with AND, so a row
        ' must match every filter. With no parameters the query has no WHERE and returns the
        ' whole table.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            Dim strSql As String
            Dim alsWhere As New List(Of String)
            Dim pParam As SqlParameter

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            'set where conditions to the command string
            For Each pParam In aspParams
                ' The parameter name doubles as the column name, so it must be "@" followed by
                ' the exact column name. This Throw sits inside the Try, so the caller
                ' receives it wrapped in the outer ApplicationException.
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. For example, "@EmployeeCode"
                ' yields "[EmployeeCode] = @EmployeeCode". Adding "@EmployeeInactive" gives
                ' "WHERE [EmployeeCode] = @EmployeeCode AND [EmployeeInactive] =
                ' @EmployeeInactive". A DBNull value is compared with "=", which matches no
                ' row under the default ANSI_NULLS setting.
                alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
            Next
            If alsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhere.ToArray(), " AND ")
            End If

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                scComm.CommandTimeout = 15
                ' The caller's parameter objects are attached here, so every placeholder
                ' written into the WHERE clause gets its value. AddRange throws for a
                ' SqlParameter already held by another command's collection.
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function

    ''' <summary>
    ''' Retrieves ordered list of Employee records filtered by given criteria.
    ''' </summary>
    ''' <remarks>
    ''' <para>This signature of the GetDataSet function accepts an array of <see cref="SqlParameter"/> objects
    ''' that are used to filter the result list.</para>
    ''' </remarks>
    ''' <param name="strOrderBy">List of fields to order the records by.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">List of filter parameters and their values.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataSetSort"]/*'/>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' Filters with equality tests like GetDataSet with parameters, then sorts by the raw
        ' ORDER BY text.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            Dim strSql As String
            Dim alsWhere As New List(Of String)
            Dim pParam As SqlParameter

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            'set where conditions to the command string
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
            Next
            If alsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhere.ToArray(), " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause, so it is appended only after the
            ' filters are in place. strOrderBy is raw SQL text here, as in the unfiltered
            ' overload.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                scComm.CommandTimeout = 15
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function

    ''' <summary>
    ''' Retrieves list of Employee records filtered by given criteria.
    ''' </summary>
    ''' <remarks>
    ''' <para>This signature of the GetDataSet method accepts a list of keys and applies LIKE operator to those with string values.
    ''' SQL wildcards ('%' and '_') can be used in string filters to create custom filters.</para>
    ''' </remarks>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">List of filter keys. Each key is linked to particular field and holds the field value to compare with.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataSetLike"]/*'/>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' Behaves like GetDataSet with parameters, except that string values are matched with
        ' LIKE.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            Dim strSql As String
            Dim alsWhere As New List(Of String)
            Dim pParam As SqlParameter

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            'set where conditions to the command string
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' Only a value typed as String gets LIKE; Integer, Boolean, DBNull and other
                ' values keep "=". For example, "@EmployeeLastName" holding "Sm%" yields
                ' "[EmployeeLastName] LIKE @EmployeeLastName" and matches every last name that
                ' starts with "Sm". A "%" or "_" in the value acts as a wildcard, so a literal
                ' one must be written as "[%]" or "[_]". A string without wildcards behaves
                ' like an exact match under the column's collation.
                If TypeOf pParam.Value Is String Then
                    alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
                Else
                    alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next
            If alsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhere.ToArray(), " AND ")
            End If

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                scComm.CommandTimeout = 15
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function

    ''' <summary>
    ''' Retrieves sorted list of Employee records filtered by given criteria.
    ''' </summary>
    ''' <remarks>
    ''' <para>This signature of the GetDataSet method accepts a list of keys and applies LIKE operator to those with string values.
    ''' SQL wildcards ('%' and '_') can be used in string filters to create custom filters.</para>
    ''' </remarks>
    ''' <param name="strOrderBy">List of fields to order the records by.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">List of filter keys. Each key is linked to particular field and holds the field value to compare with.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataSetLikeSort"]/*'/>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' Uses the LIKE filtering of GetDataSetLike, followed by the raw ORDER BY text.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            Dim strSql As String
            Dim alsWhere As New List(Of String)
            Dim pParam As SqlParameter

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            'set where conditions to the command string
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                If TypeOf pParam.Value Is String Then
                    alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
                Else
                    alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next
            If alsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhere.ToArray(), " AND ")
            End If
            ' Appended after the WHERE clause, with strOrderBy taken as SQL text rather than a
            ' parameter.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                scComm.CommandTimeout = 15
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function

    ''' <summary>
    ''' Retrieves a single Employee record based on the primary key.
    ''' </summary>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="intEmployeeID">Value of the primary key field is used to filter the result.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataSet"]/*'/>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                              ByVal intEmployeeID As Integer) As clsRalbetoDsEmployee
        ' Filters on the key alone. When no row has the key, the result is an empty Employee
        ' table, not Nothing.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            Dim strSql As String

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                scComm.CommandTimeout = 15
                ' AddWithValue infers an int parameter from the Integer argument, matching the
                ' @EmployeeID placeholder in the fixed text.
                scComm.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function

    ''' <summary>
    ''' Retrieves a single Employee record based on the primary key.
    ''' </summary>
    ''' <param name="strOrderBy">List of fields to order the records by.</param>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="intEmployeeID">Value of the primary key field is used to filter the result.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataSetSort"]/*'/>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal intEmployeeID As Integer) As clsRalbetoDsEmployee
        ' The ORDER BY text is still raw SQL even though the filter is a single key.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            Dim strSql As String

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                scComm.CommandTimeout = 15
                scComm.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function


    ''' <summary>
    ''' Retrieves a single Employee record based on the primary key.
    ''' </summary>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="intEmployeeID">Value of the primary key field is used to filter the result.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetRecord"]/*'/>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                              ByVal intEmployeeID As Integer) As clsRalbetoDsEmployee
        ' Same query as GetDataSet by key. The caller receives a data set rather than a row,
        ' and it is empty when the key is absent.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            Dim strSql As String

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                scComm.CommandTimeout = 15
                scComm.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetRecord: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function

    ''' <summary>
    ''' Retrieves a single Employee record.
    ''' </summary>
    ''' <remarks>
    ''' <para>This signature of the GetRecord function accepts an array of <see cref="SqlParameter"/> objects
    ''' that are used to filter the result record.</para>
    ''' </remarks>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">List of filter parameters and their values.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetRecord"]/*'/>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' The result is not limited to one row: filters that match several records return all
        ' of them, and calling with no parameters returns the whole table.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            Dim strSql As String
            Dim alsWhere As New List(Of String)
            Dim pParam As SqlParameter

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            'set where conditions to the command string
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' Uses the same name rule as GetDataSet: "@EmployeeCode" becomes
                ' "[EmployeeCode] = @EmployeeCode".
                alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
            Next
            If alsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhere.ToArray(), " AND ")
            End If

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                scComm.CommandTimeout = 15
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetRecord: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function

    ''' <summary>
    ''' Retrieves a single Employee record.
    ''' </summary>
    ''' <remarks>
    ''' <para>This signature of the GetRecord method accepts a list of keys and applies LIKE operator to those with string values.
    ''' SQL wildcards ('%' and '_') can be used in string filters to create custom filters.</para>
    ''' </remarks>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="aspParams">List of filter keys. Each key is linked to particular field and holds the field value to compare with.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetRecordLike"]/*'/>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' Returns a data set, not a single row. Several matches all come back, and no
        ' parameters return the whole table.
        Dim dsEmployee As clsRalbetoDsEmployee
        Try
            Dim strSql As String
            Dim alsWhere As New List(Of String)
            Dim pParam As SqlParameter

            'prepare command string
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            'set where conditions to the command string
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' String values use LIKE with "%" and "_" as wildcards; every other value type
                ' uses "=".
                If TypeOf pParam.Value Is String Then
                    alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
                Else
                    alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next
            If alsWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alsWhere.ToArray(), " AND ")
            End If

            'execute query
            Using scComm As New SqlCommand(strSql, scConnection)
                scComm.CommandTimeout = 15
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    dsEmployee = New clsRalbetoDsEmployee
                    sdaAdapter.Fill(dsEmployee, "Employee")
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'raise error to caller
            Throw New ApplicationException("clsRalbetoDbEmployee.GetRecord: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try

        'return populated typed dataset
        Return dsEmployee
    End Function

    ''' <summary>
    ''' Retrieves the first Employee record.
    ''' </summary>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">Transaction context of the query.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataRow"]/*'/>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsRalbetoDbEmployee.clsRalbetoDrEmployee
        ' Stays Nothing when the query returns no rows.
        Dim drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee = Nothing
        Try
            Dim strSql As String
            ' There is no WHERE and no ORDER BY, so the server decides which row comes first,
            ' and repeated calls need not return the same record.
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            ' The transaction is passed because SqlCommand refuses to run on a connection with
            ' a pending local transaction unless the command is enlisted in it. stTransaction
            ' must belong to scConnection. Nothing is accepted when no transaction is open.
            Using scComm As New SqlCommand(strSql, scConnection, stTransaction)
                scComm.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    ' The typed table is filled directly, without a data set, and only its
                    ' first row is kept.
                    Using dtEmployee As New clsRalbetoDbEmployee.clsRalbetoDtEmployee()
                        sdaAdapter.Fill(dtEmployee)
                        ' Only the first row survives; any further rows are dropped.
                        If dtEmployee.Rows.Count > 0 Then drEmployee = DirectCast(dtEmployee.Rows(0), clsRalbetoDbEmployee.clsRalbetoDrEmployee)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return drEmployee
    End Function

    ''' <summary>
    ''' Retrieves a single Employee record based on given criteria.
    ''' </summary>
    ''' <remarks>
    ''' <para>This signature of the GetDataRow function accepts an array of <see cref="SqlParameter"/> objects
    ''' that are used to filter the result record.</para>
    ''' </remarks>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">Transaction context of the query.</param>
    ''' <param name="aspParams">List of filter parameters and their values.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataRow"]/*'/>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbEmployee.clsRalbetoDrEmployee
        ' Applies equality filters as in GetDataSet, runs inside the given transaction, and
        ' returns only the first matching row or Nothing.
        Dim drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee = Nothing
        Try
            Dim strSql As String
            Dim alsWhere As New List(Of String)
            Dim pParam As SqlParameter
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
            Next
            ' With no parameters this reads the first row of the whole table, in no fixed
            ' order.
            If alsWhere.Count > 0 Then strSql &= " WHERE " & Join(alsWhere.ToArray(), " AND ")
            ' The transaction must be the one pending on scConnection, or Nothing when none is
            ' open.
            Using scComm As New SqlCommand(strSql, scConnection, stTransaction)
                scComm.CommandTimeout = 15
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    Using dtEmployee As New clsRalbetoDbEmployee.clsRalbetoDtEmployee
                        sdaAdapter.Fill(dtEmployee)
                        ' When the filters match several rows, which one is first is not
                        ' fixed, because the query has no ORDER BY.
                        If dtEmployee.Rows.Count > 0 Then drEmployee = DirectCast(dtEmployee.Rows(0), clsRalbetoDbEmployee.clsRalbetoDrEmployee)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return drEmployee
    End Function

    ''' <summary>
    ''' Retrieves a single Employee record based on  given criteria.
    ''' </summary>
    ''' <remarks>
    ''' <para>This signature of the GetDataRow method accepts a list of keys and applies LIKE operator to those with string values.
    ''' SQL wildcards ('%' and '_') can be used in string filters to create custom filters.</para>
    ''' </remarks>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">Transaction context of the query.</param>
    ''' <param name="aspParams">List of filter keys. Each key is linked to particular field and holds the field value to compare with.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataRowLike"]/*'/>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbEmployee.clsRalbetoDrEmployee
        ' Applies LIKE filtering as in GetDataSetLike, inside the given transaction, and
        ' returns only the first matching row or Nothing.
        Dim drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee = Nothing
        Try
            Dim strSql As String
            Dim alsWhere As New List(Of String)
            Dim pParam As SqlParameter
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each pParam In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' String values use LIKE, so a pattern such as "Sm%" can match many rows, and
                ' only the first is returned.
                If TypeOf pParam.Value Is String Then
                    alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
                Else
                    alsWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next
            If alsWhere.Count > 0 Then strSql &= " WHERE " & Join(alsWhere.ToArray(), " AND ")
            Using scComm As New SqlCommand(strSql, scConnection, stTransaction)
                scComm.CommandTimeout = 15
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    Using dtEmployee As New clsRalbetoDbEmployee.clsRalbetoDtEmployee
                        sdaAdapter.Fill(dtEmployee)
                        ' Without ORDER BY, the row kept among several matches is not fixed.
                        If dtEmployee.Rows.Count > 0 Then drEmployee = DirectCast(dtEmployee.Rows(0), clsRalbetoDbEmployee.clsRalbetoDrEmployee)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return drEmployee
    End Function

    ''' <summary>
    ''' Retrieves a single Employee record based on the primary key. 
    ''' </summary>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">Transaction context of the query.</param>
    ''' <param name="intEmployeeID">Value of the primary key field is used to filter the result.</param>
    ''' <include file='xml_comments.xml' path='comments/method[@name="GetDataRow"]/*'/>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal intEmployeeID As Integer) As clsRalbetoDbEmployee.clsRalbetoDrEmployee
        ' Looks up the key inside the transaction and returns Nothing when the key is absent.
        Dim drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID"
            Using scComm As New SqlCommand(strSql, scConnection, stTransaction)
                scComm.CommandTimeout = 15
                ' The Integer argument gives an int parameter matching @EmployeeID in the
                ' fixed text.
                scComm.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                Using sdaAdapter As New SqlDataAdapter(scComm)
                    Using dtEmployee As New clsRalbetoDbEmployee.clsRalbetoDtEmployee
                        sdaAdapter.Fill(dtEmployee)
                        If dtEmployee.Rows.Count > 0 Then drEmployee = DirectCast(dtEmployee.Rows(0), clsRalbetoDbEmployee.clsRalbetoDrEmployee)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return drEmployee
    End Function


#End Region
End Class
