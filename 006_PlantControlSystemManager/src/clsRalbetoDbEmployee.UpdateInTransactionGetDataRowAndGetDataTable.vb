' Reads and writes rows of the Employee table in SQL Server for the partial class
' clsRalbetoDbEmployee. The Update overloads run on a connection and transaction the caller
' already holds, so each change commits or rolls back with the caller's other work. Every read
' opens its own connection from modGlobals.Connection.RalbetoConnectionString and closes it before
' returning. Filtered reads and the partial update build their SQL from SqlParameter names, so
' each parameter must be named after a column with a leading @. Single-row reads return the first
' filled row as clsRalbetoDrEmployee or Nothing, list reads return a filled clsRalbetoDtEmployee,
' and any failure other than a thread abort is rethrown as ApplicationException naming the method,
' with the original as inner exception.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbEmployee

#Region "clsRalbetoDbEmployee.Update overloads"

    ' T-SQL UPDATE statement for table: Employee
    ' Added wrapping [] around fields and parameters
    ' Added wrapping [] around table names
    ' Added field: EmployeeID
    ' Added field: EmployeeFirstName
    ' Added field: EmployeeLastName
    ' Added field: EmployeePhone
    ' Added field: EmployeePositionID
    ' Added field: EmployeeNote
    ' Added field: EmployeeInactive
    ' Added field: EmployeeDomainUser
    ' Added field: EmployeeMaster
    ' Added field: SecurityLevelID
    ' Added field: EmployeePasswordHash
    ' Added field: EmployeePasswordSalt
    ' Added field: EmployeeCode
    ' Added field: EmployeePassword
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intEmployeeID As Integer, ByVal strEmployeeFirstName As String, ByVal strEmployeeLastName As String, ByVal strEmployeePhone As String, ByVal intEmployeePositionID As Integer, ByVal strEmployeeNote As String, ByVal blnEmployeeInactive As Boolean, ByVal strEmployeeDomainUser As String, ByVal blnEmployeeMaster As Boolean?, ByVal intSecurityLevelID As Integer?, ByVal abytEmployeePasswordHash As Byte(), ByVal abytEmployeePasswordSalt As Byte(), ByVal intEmployeeCode As Integer?, ByVal strEmployeePassword As String)
        ' Writes every column of one Employee row from the arguments, matched by intEmployeeID,
        ' inside the caller's transaction. scConnection must already be open and stTransaction
        ' must belong to it. Nothing is committed here. The count from ExecuteNonQuery is ignored,
        ' so an ID that matches no row changes nothing and raises no error.
        Try
            Dim strSql As String = "UPDATE [Employee] SET [EmployeeFirstName] = @EmployeeFirstName, [EmployeeLastName] = @EmployeeLastName, [EmployeePhone] = @EmployeePhone, [EmployeePositionID] = @EmployeePositionID, [EmployeeNote] = @EmployeeNote, [EmployeeInactive] = @EmployeeInactive, [EmployeeDomainUser] = @EmployeeDomainUser, [EmployeeMaster] = @EmployeeMaster, [SecurityLevelID] = @SecurityLevelID, [EmployeePasswordHash] = @EmployeePasswordHash, [EmployeePasswordSalt] = @EmployeePasswordSalt, [EmployeeCode] = @EmployeeCode, [EmployeePassword] = @EmployeePassword WHERE [EmployeeID] = @EmployeeID"
            Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
                ' Each command in this file waits at most 15 seconds, instead of the SqlCommand
                ' default of 30, before failing with a timeout that the Catch below wraps.
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                cmdUpdate.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = strEmployeeFirstName
                cmdUpdate.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = strEmployeeLastName
                cmdUpdate.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = strEmployeePhone
                cmdUpdate.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
                cmdUpdate.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = strEmployeeNote
                cmdUpdate.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = blnEmployeeInactive
                ' Arguments that may be empty are mapped to DBNull.Value when they are Nothing or
                ' have no value, because ADO.NET sends only DBNull as SQL NULL. A supplied value
                ' goes through unchanged; for example, intSecurityLevelID = 3 sends 3.
                If strEmployeeDomainUser Is Nothing Then
                    cmdUpdate.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = strEmployeeDomainUser
                End If
                If Not blnEmployeeMaster.HasValue Then
                    cmdUpdate.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' Assigning the Boolean? boxes its underlying Boolean, so the Bit parameter
                    ' receives True or False rather than the Nullable wrapper.
                    cmdUpdate.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = blnEmployeeMaster
                End If
                If Not intSecurityLevelID.HasValue Then
                    cmdUpdate.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                End If
                ' The hash and salt are sent as Image (binary) parameters, and a Nothing array
                ' becomes NULL rather than an empty binary value.
                If abytEmployeePasswordHash Is Nothing Then
                    cmdUpdate.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = abytEmployeePasswordHash
                End If
                If abytEmployeePasswordSalt Is Nothing Then
                    cmdUpdate.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = abytEmployeePasswordSalt
                End If
                If Not intEmployeeCode.HasValue Then
                    cmdUpdate.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = intEmployeeCode
                End If
                ' EmployeePassword is the only column sent as NVarChar; the other text columns go
                ' as VarChar.
                If strEmployeePassword Is Nothing Then
                    cmdUpdate.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = strEmployeePassword
                End If
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            ' A thread abort is caught ahead of the general handler and rethrown as it is, so it
            ' is never wrapped. Every other exception becomes an ApplicationException that carries
            ' the original message and keeps the original as the inner exception.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Update: Error updating record in table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same UPDATE as the overload above, but every value comes straight from drRow
    ''' through the FieldName constants. A column that holds DBNull in the row is therefore written
    ''' as SQL NULL without any Nothing checks, and the WHERE key is the row's own EmployeeID
    ''' column.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrEmployee)
        Try
            Dim strSql As String = "UPDATE [Employee] SET [EmployeeFirstName] = @EmployeeFirstName, [EmployeeLastName] = @EmployeeLastName, [EmployeePhone] = @EmployeePhone, [EmployeePositionID] = @EmployeePositionID, [EmployeeNote] = @EmployeeNote, [EmployeeInactive] = @EmployeeInactive, [EmployeeDomainUser] = @EmployeeDomainUser, [EmployeeMaster] = @EmployeeMaster, [SecurityLevelID] = @SecurityLevelID, [EmployeePasswordHash] = @EmployeePasswordHash, [EmployeePasswordSalt] = @EmployeePasswordSalt, [EmployeeCode] = @EmployeeCode, [EmployeePassword] = @EmployeePassword WHERE [EmployeeID] = @EmployeeID"
            Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                cmdUpdate.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeFirstName)
                cmdUpdate.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeLastName)
                cmdUpdate.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = drRow(FieldNameEmployeePhone)
                cmdUpdate.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(FieldNameEmployeePositionID)
                cmdUpdate.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeNote)
                cmdUpdate.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = drRow(FieldNameEmployeeInactive)
                cmdUpdate.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeDomainUser)
                cmdUpdate.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = drRow(FieldNameEmployeeMaster)
                cmdUpdate.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
                cmdUpdate.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordHash)
                cmdUpdate.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordSalt)
                cmdUpdate.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = drRow(FieldNameEmployeeCode)
                cmdUpdate.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = drRow(FieldNameEmployeePassword)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Update: Error updating record in table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intEmployeeID As Integer, ByVal ParamArray aspParams As SqlParameter())
        Dim strSql As String
        Dim lstSet As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before any SQL is built, so one bad name aborts the whole
                ' call before anything reaches the server.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart drops only leading @ characters, and the remaining name is bracketed
                ' as the column. A parameter named after a column that does not exist therefore
                ' fails at the server, not here.
                lstSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' aspParams must not also contain @EmployeeID, because the command adds that name
            ' itself just below.
            strSql = "UPDATE [Employee] SET " & String.Join(", ", lstSet.ToArray()) & " WHERE [EmployeeID] = @EmployeeID"
            Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                ' The caller's SqlParameter objects are attached to this command as they are, and
                ' a SqlParameter can belong to only one SqlParameterCollection at a time.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Update: Error updating record in table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "clsRalbetoDbEmployee.GetDataRow overloads"

    ''' <summary>
    ''' Returns the first Employee row the server sends back for an unfiltered, unordered SELECT, or
    ''' Nothing when the table is empty. The query itself does not fix which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrEmployee
        Dim drEmployee As clsRalbetoDrEmployee = Nothing
        Try
            Dim strSql As String = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            ' Reads use their own connection, so they run outside any transaction a caller is
            ' holding for Update.
            Using cnRalbeto As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSql, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    Using daEmployee As New SqlDataAdapter(cmdSelect)
                        Using dtEmployee As New clsRalbetoDtEmployee()
                            ' Fill loads every row of the result into the typed table, even though
                            ' only Rows(0) is kept.
                            daEmployee.Fill(dtEmployee)
                            If dtEmployee.Rows.Count > 0 Then
                                ' The cast relies on clsRalbetoDtEmployee creating clsRalbetoDrEmployee
                                ' rows.
                                drEmployee = DirectCast(dtEmployee.Rows(0), clsRalbetoDrEmployee)
                            End If
                        End Using
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return drEmployee
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrEmployee
        Dim drEmployee As clsRalbetoDrEmployee = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, unlike TrimStart in the partial
                ' Update, and the conditions are joined with AND. For example, @EmployeeInactive
                ' and @EmployeePositionID produce [EmployeeInactive] = @EmployeeInactive AND
                ' [EmployeePositionID] = @EmployeePositionID.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters lstWhere stays empty and no WHERE is appended, so the query is
            ' the plain SELECT over the whole table.
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using cnRalbeto As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSql, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daEmployee As New SqlDataAdapter(cmdSelect)
                        Using dtEmployee As New clsRalbetoDtEmployee()
                            daEmployee.Fill(dtEmployee)
                            If dtEmployee.Rows.Count > 0 Then
                                drEmployee = DirectCast(dtEmployee.Rows(0), clsRalbetoDrEmployee)
                            End If
                        End Using
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return drEmployee
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrEmployee
        Dim drEmployee As clsRalbetoDrEmployee = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A number
                ' passed as a String still gets LIKE, while an Integer value keeps the equality
                ' test.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using cnRalbeto As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSql, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daEmployee As New SqlDataAdapter(cmdSelect)
                        Using dtEmployee As New clsRalbetoDtEmployee()
                            daEmployee.Fill(dtEmployee)
                            If dtEmployee.Rows.Count > 0 Then
                                drEmployee = DirectCast(dtEmployee.Rows(0), clsRalbetoDrEmployee)
                            End If
                        End Using
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return drEmployee
    End Function

    ''' <summary>
    ''' Looks a row up by EmployeeID and returns Nothing when no row has that ID. AddWithValue
    ''' infers SqlDbType.Int from the Integer argument.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intEmployeeID As Integer) As clsRalbetoDrEmployee
        Dim drEmployee As clsRalbetoDrEmployee = Nothing
        Try
            Dim strSql As String = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID"
            Using cnRalbeto As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSql, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    cmdSelect.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                    Using daEmployee As New SqlDataAdapter(cmdSelect)
                        Using dtEmployee As New clsRalbetoDtEmployee()
                            daEmployee.Fill(dtEmployee)
                            If dtEmployee.Rows.Count > 0 Then
                                drEmployee = DirectCast(dtEmployee.Rows(0), clsRalbetoDrEmployee)
                            End If
                        End Using
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataRow: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return drEmployee
    End Function

#End Region

#Region "clsRalbetoDbEmployee.GetDataTable overloads"

    ''' <summary>
    ''' Returns every employee in server order. An empty table comes back as an empty
    ''' clsRalbetoDtEmployee, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtEmployee
        ' The variable needs no initial value because it is read only after Fill succeeds; any
        ' failure leaves the method through the Catch.
        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            Dim strSql As String = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            Using cnRalbeto As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSql, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    Using daEmployee As New SqlDataAdapter(cmdSelect)
                        ' The table is created inside the adapter's Using but is not disposed,
                        ' because it is the returned value. The GetDataRow methods, by contrast,
                        ' wrap their table in a Using.
                        dtEmployee = New clsRalbetoDtEmployee()
                        daEmployee.Fill(dtEmployee)
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return dtEmployee
    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy. The expression is checked before the SQL is built
    ''' because it is concatenated into the statement; ORDER BY takes column names as text, not as
    ''' parameters.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtEmployee
        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            ' A failing expression throws inside the Try, so the caller sees it wrapped, e.g.
            ' clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table "Employee":
            ' Invalid sort expression: followed by the rejected text.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The text placed after ORDER BY comes from OrderByTerm applied to the already checked
            ' expression.
            Dim strSql As String = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] ORDER BY " & OrderByTerm(strOrderBy)
            Using cnRalbeto As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSql, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    Using daEmployee As New SqlDataAdapter(cmdSelect)
                        dtEmployee = New clsRalbetoDtEmployee()
                        daEmployee.Fill(dtEmployee)
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return dtEmployee
    End Function

    ''' <summary>
    ''' Returns every row that matches all parameters by equality, or all rows when none are passed.
    ''' The result is always a table, which is empty when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtEmployee
        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using cnRalbeto As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSql, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daEmployee As New SqlDataAdapter(cmdSelect)
                        dtEmployee = New clsRalbetoDtEmployee()
                        ' Fill appends the result rows to the new typed table, which is returned
                        ' even when it holds no rows.
                        daEmployee.Fill(dtEmployee)
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return dtEmployee
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtEmployee
        Dim dtEmployee As clsRalbetoDtEmployee
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' The sort text is checked after the parameter names but before any connection is
            ' opened. A bad expression or a bad name therefore fails without a round trip, and a
            ' name error is reported first.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnRalbeto As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSql, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daEmployee As New SqlDataAdapter(cmdSelect)
                        dtEmployee = New clsRalbetoDtEmployee()
                        daEmployee.Fill(dtEmployee)
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table ""Employee"": " & ex.Message, ex)
        End Try
        Return dtEmployee
    End Function

    ' Sort expressions may only hold column names, brackets, dots, commas and whitespace (ASC/DESC included)
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Nothing is accepted without calling Regex.IsMatch, which throws ArgumentNullException on
        ' a null input. What an accepted Nothing becomes after ORDER BY depends on OrderByTerm.
        If strOrderBy Is Nothing Then Return True
        ' The whole decision rests on SortListOrBlankPattern, so widening that pattern widens what
        ' both Sort methods will concatenate into SQL.
        Return Regex.IsMatch(strOrderBy, SortListOrBlankPattern)
    End Function

#End Region

End Class
