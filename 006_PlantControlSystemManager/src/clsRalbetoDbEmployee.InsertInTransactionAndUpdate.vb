Partial Friend NotInheritable Class clsRalbetoDbEmployee

    ''' <summary>
    ''' Inserts one Employee row whose EmployeeID is taken from drRow rather than generated, running
    ''' on the caller's connection and inside the caller's transaction. The caller owns both: the
    ''' connection must already be open, and commit, rollback and disposal stay with the caller.
    ''' This allows the insert to be grouped with other statements and undone together.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrEmployee)
        Try
            ' The column list and the VALUES list must stay in the same order and have the same
            ' count (fourteen each). A column added to one list but not the other fails on the
            ' server, and the matching parameter must also be added below.
            Const strSql As String = _
                "INSERT INTO [Employee] " & _
                "([EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], " & _
                "[EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " & _
                "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword]) " & _
                "VALUES (@EmployeeID, @EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, " & _
                "@EmployeeNote, @EmployeeInactive, @EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, " & _
                "@EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, @EmployeePassword)"
            ' Passing stTransaction is required here. SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless the command is enlisted in that
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 15 seconds, half the SqlClient default of 30, so a blocked insert fails sooner
                ' and reaches the Catch below.
                scCommand.CommandTimeout = 15
                ' Each value is read from the row by the field-name constants and passed through
                ' unchanged. No Nothing-to-DBNull mapping happens here, so whatever the row holds
                ' for a column, including DBNull, is what gets sent.
                scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeID)
                scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeFirstName)
                scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeLastName)
                scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePhone)
                scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePositionID)
                scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeNote)
                scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeInactive)
                scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeDomainUser)
                scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeMaster)
                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameSecurityLevelID)
                ' SqlDbType.Image carries the byte content of the hash, and likewise the salt on
                ' the next line, as binary data rather than text.
                scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePasswordHash)
                scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePasswordSalt)
                scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeCode)
                ' The plain-text password column is bound as NVarChar (Unicode), unlike the other
                ' string columns, which are bound as VarChar.
                scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePassword)
                ' The affected-row count is not checked. A server-side failure such as a duplicate
                ' key surfaces only as an exception.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so it is not disguised as a data error by the
            ' generic handler below.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the table name and the original message. The
            ' original exception is kept as InnerException for its stack trace and SQL error
            ' details.
            Throw New ApplicationException("clsRalbetoDbEmployee.Insert: Error inserting record to table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every non-key column of one Employee row with the given values, using its own
    ''' short-lived connection outside any transaction. Nothing is merged with the stored row:
    ''' passing Nothing for the hash and salt, for example, sets both columns to NULL. First name,
    ''' last name, phone, position, note and inactive are bound directly. The seven parameters from
    ''' domain user onward map Nothing to SQL NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal intEmployeeID As Integer, _
                             ByVal strEmployeeFirstName As String, _
                             ByVal strEmployeeLastName As String, _
                             ByVal strEmployeePhone As String, _
                             ByVal intEmployeePositionID As Integer, _
                             ByVal strEmployeeNote As String, _
                             ByVal blnEmployeeInactive As Boolean, _
                             ByVal strEmployeeDomainUser As String, _
                             ByVal blnEmployeeMaster As Boolean?, _
                             ByVal intSecurityLevelID As Integer?, _
                             ByVal abytEmployeePasswordHash() As Byte, _
                             ByVal abytEmployeePasswordSalt() As Byte, _
                             ByVal intEmployeeCode As Integer?, _
                             ByVal strEmployeePassword As String)
        Try
            ' This statement matches the one used by the other full-row overloads in this file. A
            ' column change has to be made in each copy and in the parameter list that follows it.
            Const strSql As String = _
                "UPDATE [Employee] SET " & _
                "[EmployeeFirstName] = @EmployeeFirstName, [EmployeeLastName] = @EmployeeLastName, [EmployeePhone] = @EmployeePhone, " & _
                "[EmployeePositionID] = @EmployeePositionID, [EmployeeNote] = @EmployeeNote, [EmployeeInactive] = @EmployeeInactive, " & _
                "[EmployeeDomainUser] = @EmployeeDomainUser, [EmployeeMaster] = @EmployeeMaster, [SecurityLevelID] = @SecurityLevelID, " & _
                "[EmployeePasswordHash] = @EmployeePasswordHash, [EmployeePasswordSalt] = @EmployeePasswordSalt, [EmployeeCode] = @EmployeeCode, [EmployeePassword] = @EmployeePassword " & _
                "WHERE [EmployeeID] = @EmployeeID"
            ' A new connection is opened for this one statement and disposed by the Using block,
            ' even when ExecuteNonQuery throws. The update therefore commits on its own.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = strEmployeeFirstName
                    scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = strEmployeeLastName
                    scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = strEmployeePhone
                    scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
                    scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = strEmployeeNote
                    scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = blnEmployeeInactive
                    ' DBNull.Value is how SqlClient is told to send SQL NULL. Each optional
                    ' argument is checked this way before binding, for example
                    ' strEmployeeDomainUser = Nothing stores NULL, while "" stores an empty
                    ' string.
                    If strEmployeeDomainUser Is Nothing Then
                        scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = strEmployeeDomainUser
                    End If
                    ' blnEmployeeMaster is a nullable Boolean with three outcomes: Nothing gives
                    ' NULL, False gives 0 and True gives 1.
                    If blnEmployeeMaster Is Nothing Then
                        scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = blnEmployeeMaster
                    End If
                    ' intSecurityLevelID follows the same rule: Nothing stores NULL, and any
                    ' value, including 0, is stored as that number.
                    If intSecurityLevelID Is Nothing Then
                        scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                    End If
                    ' A Nothing array clears the stored hash. An empty array (length 0) is not
                    ' Nothing and is sent as zero-length binary instead.
                    If abytEmployeePasswordHash Is Nothing Then
                        scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = abytEmployeePasswordHash
                    End If
                    If abytEmployeePasswordSalt Is Nothing Then
                        scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = abytEmployeePasswordSalt
                    End If

                    ' The employee code is nullable here, while intEmployeePositionID above is a
                    ' plain Integer and therefore can never be written as NULL through this
                    ' overload.
                    If intEmployeeCode Is Nothing Then
                        scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = intEmployeeCode
                    End If

                    If strEmployeePassword Is Nothing Then
                        scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = strEmployeePassword
                    End If

                    ' The WHERE clause matches on the key only. An EmployeeID with no row updates
                    ' zero rows without any error, since the returned count is ignored.
                    scCommand.ExecuteNonQuery()
                End Using
                ' The explicit Close is redundant with the Using block's disposal but is harmless.
                ' It runs only on the success path.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Update: Error updating record in table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same full overwrite as the overload above, but every value, including the EmployeeID used in
    ''' the WHERE clause, comes from drRow. The row's values are bound as they are, so DBNull in the
    ''' row becomes NULL in the table.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrEmployee)
        Try
            Const strSql As String = _
                "UPDATE [Employee] SET " & _
                "[EmployeeFirstName] = @EmployeeFirstName, [EmployeeLastName] = @EmployeeLastName, [EmployeePhone] = @EmployeePhone, " & _
                "[EmployeePositionID] = @EmployeePositionID, [EmployeeNote] = @EmployeeNote, [EmployeeInactive] = @EmployeeInactive, " & _
                "[EmployeeDomainUser] = @EmployeeDomainUser, [EmployeeMaster] = @EmployeeMaster, [SecurityLevelID] = @SecurityLevelID, " & _
                "[EmployeePasswordHash] = @EmployeePasswordHash, [EmployeePasswordSalt] = @EmployeePasswordSalt, [EmployeeCode] = @EmployeeCode, [EmployeePassword] = @EmployeePassword " & _
                "WHERE [EmployeeID] = @EmployeeID"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The key is bound from the same row whose values are written. A row whose
                    ' EmployeeID does not exist in the table changes nothing.
                    scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeID)
                    scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeFirstName)
                    scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeLastName)
                    scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePhone)
                    scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePositionID)
                    scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeNote)
                    scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeInactive)
                    scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeDomainUser)
                    scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeMaster)
                    scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameSecurityLevelID)
                    scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePasswordHash)
                    scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePasswordSalt)
                    scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeCode)
                    scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePassword)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Update: Error updating record in table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal intEmployeeID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSql As String
        ' This list collects one "[Column] = @Column" fragment per parameter, in the order the
        ' parameters were passed.
        Dim alstrFields As New List(Of String)
        Try
            For Each pParam In aspParams
                ' A name without '@' would yield an unusable SET fragment, so it is rejected
                ' before any SQL is built. The ApplicationException raised here is caught by the
                ' generic Catch below and wrapped again, so callers see it as the InnerException.
                If pParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ' TrimStart removes every leading '@', not just one. The name must match a real
                ' Employee column exactly, or the server rejects the statement as an invalid
                ' column.
                alstrFields.Add("[" & pParam.ParameterName.TrimStart("@"c) & "] = " & pParam.ParameterName)
            Next
            ' With no parameters passed, the join is empty and the text becomes "SET  WHERE",
            ' which the server rejects. That error is then wrapped by the Catch below.
            strSql = "UPDATE [Employee] SET " & String.Join(", ", alstrFields.ToArray()) & " WHERE [EmployeeID] = @EmployeeID"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdTemp.CommandTimeout = 15
                    ' @EmployeeID is always added by this method. A caller parameter with that
                    ' same name would collide with it and would also put [EmployeeID] into the SET
                    ' list.
                    cmdTemp.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    ' AddRange attaches the caller's own SqlParameter objects instead of copies.
                    ' SqlClient lets a parameter belong to only one collection, so each call needs
                    ' its own parameter instances.
                    cmdTemp.Parameters.AddRange(aspParams)
                    cmdTemp.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Update: Error updating record in table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full overwrite like the first Update, but on a connection the caller supplies and must have
    ''' opened. No transaction is attached to the command, so this overload cannot run on a
    ''' connection that has a pending local transaction. The connection is left open, and closing it
    ''' stays with the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal intEmployeeID As Integer, _
                             ByVal strEmployeeFirstName As String, _
                             ByVal strEmployeeLastName As String, _
                             ByVal strEmployeePhone As String, _
                             ByVal intEmployeePositionID As Integer, _
                             ByVal strEmployeeNote As String, _
                             ByVal blnEmployeeInactive As Boolean, _
                             ByVal strEmployeeDomainUser As String, _
                             ByVal blnEmployeeMaster As Boolean?, _
                             ByVal intSecurityLevelID As Integer?, _
                             ByVal abytEmployeePasswordHash() As Byte, _
                             ByVal abytEmployeePasswordSalt() As Byte, _
                             ByVal intEmployeeCode As Integer?, _
                             ByVal strEmployeePassword As String)
        Try
            Const strSql As String = _
                "UPDATE [Employee] SET " & _
                "[EmployeeFirstName] = @EmployeeFirstName, [EmployeeLastName] = @EmployeeLastName, [EmployeePhone] = @EmployeePhone, " & _
                "[EmployeePositionID] = @EmployeePositionID, [EmployeeNote] = @EmployeeNote, [EmployeeInactive] = @EmployeeInactive, " & _
                "[EmployeeDomainUser] = @EmployeeDomainUser, [EmployeeMaster] = @EmployeeMaster, [SecurityLevelID] = @SecurityLevelID, " & _
                "[EmployeePasswordHash] = @EmployeePasswordHash, [EmployeePasswordSalt] = @EmployeePasswordSalt, [EmployeeCode] = @EmployeeCode, [EmployeePassword] = @EmployeePassword " & _
                "WHERE [EmployeeID] = @EmployeeID"
            ' Only the command is disposed here. The caller's connection is left exactly as it was
            ' received.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = strEmployeeFirstName
                scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = strEmployeeLastName
                scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = strEmployeePhone
                scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
                scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = strEmployeeNote
                scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = blnEmployeeInactive
                ' Same Nothing-to-DBNull mapping as in the self-connecting overload: the optional
                ' arguments from domain user onward store NULL when Nothing, and the first seven
                ' values are bound directly.
                If strEmployeeDomainUser Is Nothing Then
                    scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = strEmployeeDomainUser
                End If
                If blnEmployeeMaster Is Nothing Then
                    scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = blnEmployeeMaster
                End If
                If intSecurityLevelID Is Nothing Then
                    scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
                End If
                If abytEmployeePasswordHash Is Nothing Then
                    scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = abytEmployeePasswordHash
                End If
                If abytEmployeePasswordSalt Is Nothing Then
                    scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = abytEmployeePasswordSalt
                End If

                If intEmployeeCode Is Nothing Then
                    scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = intEmployeeCode
                End If

                If strEmployeePassword Is Nothing Then
                    scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = strEmployeePassword
                End If

                ' A missing EmployeeID again updates zero rows silently, because the count
                ' returned here is discarded.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Update: Error updating record in table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Row-driven full overwrite on the caller's open connection. It combines the row binding of
    ''' the second overload with the connection ownership of the previous one, so the caller keeps
    ''' the connection open and must close it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrEmployee)
        Try
            Const strSql As String = _
                "UPDATE [Employee] SET " & _
                "[EmployeeFirstName] = @EmployeeFirstName, [EmployeeLastName] = @EmployeeLastName, [EmployeePhone] = @EmployeePhone, " & _
                "[EmployeePositionID] = @EmployeePositionID, [EmployeeNote] = @EmployeeNote, [EmployeeInactive] = @EmployeeInactive, " & _
                "[EmployeeDomainUser] = @EmployeeDomainUser, [EmployeeMaster] = @EmployeeMaster, [SecurityLevelID] = @SecurityLevelID, " & _
                "[EmployeePasswordHash] = @EmployeePasswordHash, [EmployeePasswordSalt] = @EmployeePasswordSalt, [EmployeeCode] = @EmployeeCode, [EmployeePassword] = @EmployeePassword " & _
                "WHERE [EmployeeID] = @EmployeeID"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The WHERE key and all thirteen column values come from drRow, with no conversion
                ' of Nothing to DBNull.
                scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeID)
                scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeFirstName)
                scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeLastName)
                scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePhone)
                scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePositionID)
                scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeNote)
                scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeInactive)
                scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeDomainUser)
                scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeMaster)
                scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameSecurityLevelID)
                scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePasswordHash)
                scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePasswordSalt)
                scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeeCode)
                scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbEmployee.FieldNameEmployeePassword)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployee.Update: Error updating record in table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intEmployeeID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSql As String
        Dim alstrFields As New List(Of String)
        Try
            For Each pParam In aspParams
                ' A missing '@' is rejected before any SQL is sent. The resulting exception is
                ' wrapped by the Catch below like any other failure.
                If pParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                alstrFields.Add("[" & pParam.ParameterName.TrimStart("@"c) & "] = " & pParam.ParameterName)
            Next
            ' Fragments are joined in parameter order. For example, a single parameter
            ' @EmployeePhone gives "UPDATE [Employee] SET [EmployeePhone] = @EmployeePhone WHERE
            ' [EmployeeID] = @EmployeeID".
            strSql = "UPDATE [Employee] SET " & String.Join(", ", alstrFields.ToArray()) & " WHERE [EmployeeID] = @EmployeeID"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                ' The caller's parameter objects are attached directly to this command, so the
                ' same instances cannot be passed to a second call.
                scCommand.Parameters.AddRange(aspParams)
                ' The statement runs outside any transaction and without changing the connection's
                ' state. Zero matched rows are not reported to the caller.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors are wrapped with the same "Update" message used by every overload, so the
            ' inner exception is what tells one failed call from another.
            Throw New ApplicationException("clsRalbetoDbEmployee.Update: Error updating record in table ""Employee"": " & ex.Message, ex)
        End Try
    End Sub
End Class
