' Reads and writes rows of the sOperator table through parameterised SQL commands, all as shared
' members of this partial class. Both insert methods run on a caller's open connection inside the
' caller's transaction. The nine Update overloads form three groups: one group opens and closes
' its own connection, one uses a caller's open connection, and one also enlists a caller's
' transaction. Each group takes either separate values, a row object, or a list of SqlParameter
' objects for a partial update. Every method rethrows ThreadAbortException unchanged and wraps any
' other failure in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbsOperator

#Region "Fields"

#End Region ' Fields

#Region "Methods"

    ''' <summary>
    ''' Inserts a row whose key is generated here instead of being read from drRow. After the insert
    ''' succeeds, the new key is written back into drRow. scConnection must already be open, and
    ''' stTransaction must belong to it, because SqlCommand rejects a transaction from another
    ''' connection. The insert commits or rolls back with that transaction.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrsOperator)
        Try
            Const strCommand As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"
            ' The Guid is created before the command so that the same value can be used both for
            ' the parameter and for the write-back below.
            Dim guidOperatorID As Guid = Guid.NewGuid
            Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                ' Every command in this class uses a 15-second timeout. A statement that runs
                ' longer raises a SqlException, which the catch below wraps.
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = guidOperatorID
                ' Row values go straight into the parameters. A DBNull stored in the row is sent
                ' as SQL NULL, so this method needs none of the Nothing checks that the
                ' value-based Update overloads make.
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = drRow(FieldNameEmployeeID)
                cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = drRow(FieldNameOperatorPassword)
                cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = drRow(FieldNameOperatorIsActive)
                cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = drRow(FieldNameOperatorCreated)
                cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = drRow(FieldNameOperatorModified)
                cmdToExecute.ExecuteNonQuery()
                ' This line runs only if ExecuteNonQuery returned without throwing, so a failed
                ' insert leaves the row's OperatorID unchanged. The in-memory row keeps the new
                ' key even if the caller later rolls the transaction back, so a caller that rolls
                ' back must reset it.
                drRow(FieldNameOperatorID) = guidOperatorID
            End Using
        Catch eError As Threading.ThreadAbortException
            ' Catching ThreadAbortException first lets it propagate with its own type. Without
            ' this clause the general handler below would wrap it as an ApplicationException.
            Throw
        Catch eError As Exception
            ' The message is prefixed with the method name and table, and eError is kept as
            ' InnerException so the original SqlException details remain available to callers.
            Throw New ApplicationException("clsRalbetoDbsOperator.InsertAutoKeys: Error inserting record to table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts drRow using the OperatorID it already holds, so the caller must set the key before
    ''' calling. If that column holds DBNull, NULL is sent for the key. Like InsertAutoKeys, this
    ''' method needs an open connection and a transaction that belongs to it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrsOperator)
        Try
            Const strCommand As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"
            Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorID)
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = drRow(FieldNameEmployeeID)
                cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = drRow(FieldNameOperatorPassword)
                cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = drRow(FieldNameOperatorIsActive)
                cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = drRow(FieldNameOperatorCreated)
                cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = drRow(FieldNameOperatorModified)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            ' The message prefix names the method "Insert", so errors from this method appear
            ' under that name in logs and handlers.
            Throw New ApplicationException("clsRalbetoDbsOperator.Insert: Error inserting record to table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites all five non-key columns of the row whose OperatorID matches, using its own
    ''' short-lived connection. A Nothing argument writes NULL into that column, so this overload
    ''' cannot leave a column unchanged; use the SqlParameter overload for that. If no row matches,
    ''' ExecuteNonQuery affects zero rows and, because its count is discarded, no error is raised.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidOperatorID As Guid, ByVal decEmployeeID As Decimal?, ByVal strOperatorPassword As String, ByVal blnOperatorIsActive As Boolean?, ByVal dtOperatorCreated As DateTime?, ByVal dtOperatorModified As DateTime?)
        Try
            Const strCommand As String = "UPDATE [sOperator] SET [EmployeeID] = @EmployeeID, [OperatorPassword] = @OperatorPassword, [OperatorIsActive] = @OperatorIsActive, [OperatorCreated] = @OperatorCreated, [OperatorModified] = @OperatorModified WHERE [OperatorID] = @OperatorID"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, cnConnection)
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = guidOperatorID
                    ' A Nothing nullable is turned into DBNull.Value because ADO.NET treats a
                    ' parameter whose Value is Nothing as not supplied, and the server would then
                    ' reject the statement.
                    If (decEmployeeID Is Nothing) Then
                        cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = decEmployeeID
                    End If
                    ' Only Nothing becomes NULL. An empty string is stored as an empty string.
                    If (strOperatorPassword Is Nothing) Then
                        cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = strOperatorPassword
                    End If
                    If (blnOperatorIsActive Is Nothing) Then
                        cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        ' For example, passing True sends a Bit of 1, and passing Nothing takes
                        ' the branch above and sends NULL.
                        cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = blnOperatorIsActive
                    End If
                    If (dtOperatorCreated Is Nothing) Then
                        cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = dtOperatorCreated
                    End If
                    If (dtOperatorModified Is Nothing) Then
                        cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = dtOperatorModified
                    End If
                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' The explicit Close comes before End Using disposes the connection. Either one is
                ' enough to return the connection to the pool.
                cnConnection.Close()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.Update: Error updating record in table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' Updates using every value held in drRow, with drRow's OperatorID selecting the target row.
    ''' The method opens and closes its own connection, so the change is committed on its own and
    ''' cannot join a caller's transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrsOperator)
        Try
            Const strCommand As String = "UPDATE [sOperator] SET [EmployeeID] = @EmployeeID, [OperatorPassword] = @OperatorPassword, [OperatorIsActive] = @OperatorIsActive, [OperatorCreated] = @OperatorCreated, [OperatorModified] = @OperatorModified WHERE [OperatorID] = @OperatorID"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, cnConnection)
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorID)
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = drRow(FieldNameEmployeeID)
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = drRow(FieldNameOperatorPassword)
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = drRow(FieldNameOperatorIsActive)
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = drRow(FieldNameOperatorCreated)
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = drRow(FieldNameOperatorModified)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.Update: Error updating record in table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal guidOperatorID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strParameters As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' A name without the '@' prefix stops the method before any connection is opened.
                ' The general catch below then wraps this exception too, so the caller sees
                ' "clsRalbetoDbsOperator.Update: Error updating record..." followed by this
                ' message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column name is copied from the parameter name inside square brackets, so
                    ' the SQL text contains only caller-chosen names and never values. Values
                    ' travel only as parameters.
                    strParameters.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' If no parameters are given, the SET list is empty and the server rejects the
            ' statement. That failure arrives as a wrapped ApplicationException.
            Dim strCommand As String = "UPDATE [sOperator] SET " & String.Join(", ", strParameters.ToArray()) & " WHERE [OperatorID] = @OperatorID"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, cnConnection)
                    cmdToExecute.CommandTimeout = 15
                    ' @OperatorID is added by the method itself, so callers pass only the columns
                    ' they want to change.
                    cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = guidOperatorID
                    ' The caller's SqlParameter objects are attached to this command. ADO.NET
                    ' refuses to add a parameter that already belongs to another command's
                    ' parameter collection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.Update: Error updating record in table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' Same full-column update as the value overload above, but run on the caller's connection,
    ''' which must already be open and is left open afterwards. No transaction is set, so ADO.NET
    ''' refuses to run the command if that connection has a pending transaction. Use the
    ''' stTransaction overloads in that case.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidOperatorID As Guid, ByVal decEmployeeID As Decimal?, ByVal strOperatorPassword As String, ByVal blnOperatorIsActive As Boolean?, ByVal dtOperatorCreated As DateTime?, ByVal dtOperatorModified As DateTime?)
        Try
            Const strCommand As String = "UPDATE [sOperator] SET [EmployeeID] = @EmployeeID, [OperatorPassword] = @OperatorPassword, [OperatorIsActive] = @OperatorIsActive, [OperatorCreated] = @OperatorCreated, [OperatorModified] = @OperatorModified WHERE [OperatorID] = @OperatorID"
            Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = guidOperatorID
                ' The same Nothing-to-DBNull mapping as the first overload applies to each of the
                ' five columns below.
                If (decEmployeeID Is Nothing) Then
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = decEmployeeID
                End If
                If (strOperatorPassword Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = strOperatorPassword
                End If
                If (blnOperatorIsActive Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = blnOperatorIsActive
                End If
                If (dtOperatorCreated Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = dtOperatorCreated
                End If
                If (dtOperatorModified Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = dtOperatorModified
                End If
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.Update: Error updating record in table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every value from drRow on the caller's open connection, which stays open. drRow's
    ''' OperatorID selects the target row, and the command runs outside any transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrsOperator)
        Try
            Const strCommand As String = "UPDATE [sOperator] SET [EmployeeID] = @EmployeeID, [OperatorPassword] = @OperatorPassword, [OperatorIsActive] = @OperatorIsActive, [OperatorCreated] = @OperatorCreated, [OperatorModified] = @OperatorModified WHERE [OperatorID] = @OperatorID"
            ' Unlike the self-connecting overloads, this one does not open or close the
            ' connection; its lifetime belongs to the caller.
            Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorID)
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = drRow(FieldNameEmployeeID)
                cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = drRow(FieldNameOperatorPassword)
                cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = drRow(FieldNameOperatorIsActive)
                cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = drRow(FieldNameOperatorCreated)
                cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = drRow(FieldNameOperatorModified)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.Update: Error updating record in table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' The partial-update form on the caller's open connection. It follows the same '@' naming rule
    ''' and builds the same SET list as the self-connecting version.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidOperatorID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strParameters As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strParameters.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Parameter order only sets the order of the assignments in the SET clause; it has no
            ' effect on the result.
            Dim strCommand As String = "UPDATE [sOperator] SET " & String.Join(", ", strParameters.ToArray()) & " WHERE [OperatorID] = @OperatorID"
            Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = guidOperatorID
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.Update: Error updating record in table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' Full-column update enlisted in the caller's transaction, so the change becomes permanent
    ''' only when the caller commits. The connection must be open and must own stTransaction.
    ''' Nothing arguments write NULL, as in the other value-based overloads.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOperatorID As Guid, ByVal decEmployeeID As Decimal?, ByVal strOperatorPassword As String, ByVal blnOperatorIsActive As Boolean?, ByVal dtOperatorCreated As DateTime?, ByVal dtOperatorModified As DateTime?)
        Try
            Const strCommand As String = "UPDATE [sOperator] SET [EmployeeID] = @EmployeeID, [OperatorPassword] = @OperatorPassword, [OperatorIsActive] = @OperatorIsActive, [OperatorCreated] = @OperatorCreated, [OperatorModified] = @OperatorModified WHERE [OperatorID] = @OperatorID"
            ' Passing stTransaction into the command is what enlists it. Without it, ADO.NET would
            ' refuse to execute while the connection has a pending transaction.
            Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = guidOperatorID
                If (decEmployeeID Is Nothing) Then
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = decEmployeeID
                End If
                If (strOperatorPassword Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = strOperatorPassword
                End If
                If (blnOperatorIsActive Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = blnOperatorIsActive
                End If
                If (dtOperatorCreated Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = dtOperatorCreated
                End If
                If (dtOperatorModified Is Nothing) Then
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = dtOperatorModified
                End If
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.Update: Error updating record in table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' Writes all of drRow's values inside the caller's transaction. Together with InsertAutoKeys
    ''' and InsertManualKeys, this lets a caller insert and update operators as one unit of work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrsOperator)
        Try
            Const strCommand As String = "UPDATE [sOperator] SET [EmployeeID] = @EmployeeID, [OperatorPassword] = @OperatorPassword, [OperatorIsActive] = @OperatorIsActive, [OperatorCreated] = @OperatorCreated, [OperatorModified] = @OperatorModified WHERE [OperatorID] = @OperatorID"
            Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorID)
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = drRow(FieldNameEmployeeID)
                cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = drRow(FieldNameOperatorPassword)
                cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = drRow(FieldNameOperatorIsActive)
                cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = drRow(FieldNameOperatorCreated)
                cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = drRow(FieldNameOperatorModified)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.Update: Error updating record in table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' The partial-update form inside the caller's transaction. If a bad parameter name is found,
    ''' the method throws before any SQL is sent, so the transaction is not touched by this call.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOperatorID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strParameters As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strParameters.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            Dim strCommand As String = "UPDATE [sOperator] SET " & String.Join(", ", strParameters.ToArray()) & " WHERE [OperatorID] = @OperatorID"
            ' The transaction is attached before the parameters are added. Only ExecuteNonQuery
            ' sends anything to the server.
            Using cmdToExecute As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.UniqueIdentifier).Value = guidOperatorID
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.Update: Error updating record in table ""sOperator"": " & eError.Message, eError)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row from sOperator, or Nothing when the table is empty. The query has no WHERE
    ''' or ORDER BY, so the whole table is read and the server's row order decides which row comes
    ''' back.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrsOperator
        ' The variable starts as Nothing so that an empty result reaches the Return below
        ' unchanged.
        Dim drSelectedItem As clsRalbetoDrsOperator = Nothing
        Try
            Const strCommand As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strCommand, cnConnection)
                    cmdToExecute.CommandTimeout = 15
                    ' The adapter runs cmdToExecute itself while filling the table. No DataReader
                    ' is opened here directly.
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtData As New clsRalbetoDbsOperator.clsRalbetoDtsOperator
                            ' Fill loads every selected row into the typed table, even though only
                            ' the first one is used.
                            daAdapter.Fill(dtData)
                            If (dtData.Rows.Count > 0) Then
                                ' Only the first row is kept. Any other rows are dropped when the
                                ' table goes out of scope.
                                drSelectedItem = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' The connection is closed here, and End Using would dispose it even if an
                ' exception occurred earlier.
                cnConnection.Close()
            End Using
        Catch eError As Threading.ThreadAbortException
            Throw
        Catch eError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & eError.Message, eError)
        End Try
        ' The return happens after the Try block, so it runs only when no exception escaped. Any
        ' failure surfaces as the wrapped ApplicationException instead of a Nothing result.
        Return drSelectedItem
    End Function

#End Region ' Methods

End Class
