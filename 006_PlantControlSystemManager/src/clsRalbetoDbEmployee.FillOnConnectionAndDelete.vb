Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbEmployee

#Region " Fill Methods "


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table that match specified parameter values.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="strOrderBy">A condition specifying the sort order.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="aspParams">The parameters to use to filter the data.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' This overload sends no transaction, so scConnection must have no pending local
        ' transaction. Otherwise SqlCommand throws InvalidOperationException.
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim asConditions As New List(Of String)

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            For Each aspParam In aspParams
                ' This check runs before any SQL is built. Its exception is caught below and
                ' wrapped again, so callers get an ApplicationException whose InnerException is
                ' this one.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The parameter name doubles as the column name. Trim strips every '@' from both
                ' ends, so "@EmployeeCode" yields "[EmployeeCode] = @EmployeeCode". A name that is
                ' not a column of [Employee] fails on the server.
                asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Every condition must hold. For example, @EmployeePositionID and @EmployeeInactive
            ' give "WHERE [EmployeePositionID] = @EmployeePositionID AND [EmployeeInactive] =
            ' @EmployeeInactive".
            If asConditions.Count > 0 Then
                strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            'add sort order
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' strSql now ends with ORDER BY followed by strOrderBy as given. It must be a complete
            ' sort list such as "[EmployeeLastName], [EmployeeFirstName]".
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds. A query running longer than 15 seconds raises
                ' SqlException, which the handler below wraps.
                scCommand.CommandTimeout = 15
                ' AddRange attaches the caller's own parameter objects to this command. A
                ' SqlParameter that already belongs to another parameter collection makes this
                ' throw.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' Fill opens scConnection if it is closed and returns it to that state
                    ' afterwards. Rows are added to the dataset's "Employee" table, which is
                    ' created if absent and is not cleared first.
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged, so an aborting thread is not reported as
            ' a data error by the next handler.
            Throw

        Catch ex As System.Exception
            ' Any other failure becomes an ApplicationException that keeps the original as
            ' InnerException. Every fill variant uses the "Fill" prefix in this message.
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table by finding all records for which
    ''' one or more parameter values are 'like' the parameter values.
    ''' For filtering on string fields, include % wildcard characters in the 
    ''' parameter value for 'contains' and 'starts with' behaviour.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="aspParams">The parameters to use to filter the data.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Conditions are combined with AND, so a row must satisfy every parameter to be loaded.
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim asConditions As New List(Of String)

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only String values get LIKE, so %, _ and [ ] inside the value act as wildcard
                ' syntax. A value with none of them matches much as '=' would. Nothing, DBNull and
                ' every other type take the '=' branch.
                If TypeOf aspParam.Value Is String Then
                    asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If asConditions.Count > 0 Then
                strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table by finding all records for which
    ''' one or more parameter values are 'like' the parameter values, sorted
    ''' according to the specified condition.
    ''' For filtering on string fields, include % wildcard characters in the 
    ''' parameter value for 'contains' and 'starts with' behaviour.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="strOrderBy">A condition specifying the sort order.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="aspParams">The parameters to use to filter the data.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim asConditions As New List(Of String)

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Same rule as FillLike: String values use LIKE with wildcard syntax, and
                ' everything else uses '='.
                If TypeOf aspParam.Value Is String Then
                    asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If asConditions.Count > 0 Then
                strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            'add sort order
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The same parameter objects named in the WHERE clause are attached here, so names
                ' and clause stay in step.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table that match the specified parameter values.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="intEmployeeID">The employee ID to match.</param>
    '''-----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intEmployeeID As Integer)

        ' Same connection rules as the other non-transaction fills: Fill opens a closed
        ' connection, and no local transaction may be pending.
        Try
            Dim strSql As String

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' An Integer argument makes AddWithValue send an Int32 parameter. An ID with no
                ' row adds nothing to the table and raises no error.
                scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table that match the specified parameter values.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="strOrderBy">A condition specifying the sort order.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="intEmployeeID">The employee ID to match.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intEmployeeID As Integer)

        Try

            Dim strSql As String

            ' strOrderBy follows the fixed ID filter and is appended unchanged, as in the other
            ' sort overloads.
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    '''-----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' With no filter this loads every row of [Employee].
        Try
            Dim strSql As String

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' When scConnection has an open local transaction, the command must carry it;
            ' stTransaction has to belong to scConnection.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="strOrderBy">A condition specifying the sort order.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSql As String

            ' strOrderBy is appended unchanged and must be a complete sort list.
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table that match specified parameter values.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">The parameters to use to filter the data.</param>
    '''-----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim asConditions As New List(Of String)

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Same rule as the other filters: each parameter name, with its '@' trimmed, is used
            ' as the column it compares against.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If asConditions.Count > 0 Then
                strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            ' stTransaction is passed to the command because a connection with a pending local
            ' transaction rejects commands without it.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table that match the specified parameter values.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="strOrderBy">A condition specifying the sort order.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">The parameters to use to filter the data.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim asConditions As New List(Of String)

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            ' Same '@' check and column naming as above. It runs before the ORDER BY is appended.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If asConditions.Count > 0 Then
                strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            'add sort order
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' At this point the statement ends with "ORDER BY " followed by strOrderBy as
            ' supplied.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table by finding all records for which
    ''' one or more parameter values are 'like' the parameter values.
    ''' For filtering on string fields, include % wildcard characters in the 
    ''' parameter value for 'contains' and 'starts with' behaviour.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">The parameters to use to filter the data.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim asConditions As New List(Of String)

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' String values get LIKE and other values get '=', as in the non-transaction
                ' FillLike.
                If TypeOf aspParam.Value Is String Then
                    asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If asConditions.Count > 0 Then
                strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            ' The command is enlisted in stTransaction, so it reads within that transaction's
            ' scope.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table by finding all records for which
    ''' one or more parameter values are 'like' the parameter values, sorted
    ''' according to the specified condition.
    ''' For filtering on string fields, include % wildcard characters in the 
    ''' parameter value for 'contains' and 'starts with' behaviour.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="strOrderBy">A condition specifying the sort order.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">The parameters to use to filter the data.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim asConditions As New List(Of String)

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' String values use LIKE, and Nothing, DBNull and non-strings use '='.
                If TypeOf aspParam.Value Is String Then
                    asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If asConditions.Count > 0 Then
                strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            'add sort order
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The statement has the form SELECT ... WHERE ... ORDER BY strOrderBy, and the command
            ' is enlisted in stTransaction.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the [Employee] table that match the specified parameter values.
    ''' </summary>
    ''' <param name="dsDataSet">The destination dataset.</param>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="intEmployeeID">The employee ID to match.</param>
    '''-----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intEmployeeID As Integer)

        Try
            Dim strSql As String

            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The ID goes in as an Int32 parameter. A missing ID adds no rows and raises no
                ' error.
                scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Employee")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


#End Region 'Fill Methods

#Region " Delete Methods "

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes records from the [Employee] table that match the specified parameter value.
    ''' </summary>
    ''' <param name="intEmployeeID">The employee ID to match.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub Delete(ByVal intEmployeeID As Integer)

        Try
            Dim strSql As String

            strSql = "DELETE FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            ' This overload owns its connection, built from
            ' modGlobals.Connection.RalbetoConnectionString. Using disposes it even when the delete
            ' fails.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                    ' The affected-row count is discarded, so deleting an ID that does not exist
                    ' completes without error.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Dispose at the end of the Using also closes the connection when an exception
                ' skips this line.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Delete: Error deleting data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes records from the [Employee] table that match the specified parameter value.
    ''' </summary>
    ''' <param name="aspParams">The parameters to use to filter the data.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim asConditions As New List(Of String)

            ' With no parameters no WHERE clause is added, so this statement deletes every row in
            ' [Employee].
            strSql = "DELETE FROM [Employee]"

            ' The connection is opened before the '@' check runs, so a bad parameter name fails
            ' after opening. Using still disposes the connection.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                For Each aspParam In aspParams
                    ' A bad name throws before any SQL is sent, so nothing is deleted.
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                Next

                If asConditions.Count > 0 Then
                    strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")
                End If

                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    ' Every AND condition must match for a row to be deleted. The affected-row
                    ' count is discarded.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            ' The original error is kept as InnerException under the "Delete" prefix.
            Throw New ApplicationException("clsRalbetoDbEmployee.Delete: Error deleting data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes records from the [Employee] table that match the specified parameter value.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="intEmployeeID">The employee ID to match.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intEmployeeID As Integer)

        Try
            Dim strSql As String

            strSql = "DELETE FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            ' Unlike Fill, ExecuteNonQuery does not open the connection. scConnection must already
            ' be open, stays open afterwards, and must have no pending local transaction.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                ' The affected-row count is discarded, so a missing ID completes without error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Delete: Error deleting data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes records from the [Employee] table that match the specified parameter value.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use.</param>
    ''' <param name="aspParams">The parameters to use to filter the data.</param>
    '''-----------------------------------------------------------------------------
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim asConditions As New List(Of String)

            ' As in the other ParamArray overload, an empty parameter list adds no WHERE clause
            ' and deletes every row in [Employee].
            strSql = "DELETE FROM [Employee]"

            For Each aspParam In aspParams
                ' A bad name throws before any SQL is sent, so nothing is deleted.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                asConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If asConditions.Count > 0 Then
                strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            ' scConnection must already be open and is left open. This command carries no
            ' transaction.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped, as in every method here.
            Throw

        Catch ex As System.Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Delete: Error deleting data from table ""Employee"": " & ex.Message, ex)

        End Try
    End Sub

#End Region 'Delete Methods

End Class
