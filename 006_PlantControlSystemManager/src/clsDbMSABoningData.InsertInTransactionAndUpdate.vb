' Writes rows of the MSABoningData table through ADO.NET: one insert that runs inside a caller's
' transaction, and a set of Update overloads that change the muscle columns of the row or rows
' matched by group ID, muscle code and hang type. The overloads differ in where values come from:
' typed nullable arguments, a clsDrMSABoningData row, or caller-built SqlParameters that name only
' the columns to change. They also differ in who owns the connection. Overloads without a
' connection argument open and close their own from Connection.PcsConnectionString; the others run
' on a connection the caller has already opened and leave it open. Every method lets
' ThreadAbortException pass unchanged and wraps any other failure in an ApplicationException that
' carries the original as its inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbMSABoningData
#Region " Field Name Constants "

#End Region ' Field Name Constants

    ''' <summary>
    ''' Inserts one complete row, including the three key columns, on the caller's connection and
    ''' inside the caller's transaction, so the caller decides whether the insert is committed or
    ''' rolled back. The connection must already be open, and this method neither opens nor closes
    ''' it. On failure, such as a duplicate key, it does not roll back; it throws the wrapped
    ''' exception and leaves the transaction to the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsDbMSABoningData.clsDrMSABoningData)

        ' The Try also covers reading values from drRow, so an error while reading the row is
        ' wrapped the same way as a SQL error.
        Try
            Dim cmd As String
            ' The column list and the VALUES list are positional: the nth column receives the nth
            ' parameter. Adding a column means editing both lists and adding a matching parameter
            ' below.
            cmd = "INSERT INTO [MSABoningData] " & _
                  "([fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK]) " & _
                  "VALUES (@fldMSABoningGroupID, @fldMSAMuscleCode, @fldMSAMuscleHangType, @fldMSABoningDataMuscleGRL, @fldMSABoningDataMuscleRST, @fldMSABoningDataMuscleSFR, @fldMSABoningDataMuscleTSL, @fldMSABoningDataMuscleSC, @fldMSABoningDataMuscleCN, @fldMSABoningDataMuscleSSB, @fldMSABoningDataMuscleYAK)"

            ' The transaction must be passed here, because SqlClient refuses to run a command that
            ' lacks the pending local transaction of its connection.
            Using cmdToExecute As New SqlCommand(cmd, scConnection, stTransaction)

                ' After 30 seconds SqlClient raises a timeout exception, which the handler below
                ' wraps like any other failure.
                cmdToExecute.CommandTimeout = 30

                ' Values pass from the row to the parameters untyped. SqlClient converts them to
                ' Int or VarChar only when the command executes, so a value that cannot convert
                ' fails at ExecuteNonQuery, not at this assignment.
                cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningGroupID)
                cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleCode)
                cmdToExecute.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleHangType)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleGRL)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleRST)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSFR)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleTSL)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSC)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleCN)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSSB)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleYAK)
                ' The rows-affected count is discarded.
                cmdToExecute.ExecuteNonQuery()

            End Using
        Catch ex As ThreadAbortException
            ' Rethrown as it is, so a thread abort keeps its own type and is not reported as a
            ' database error.
            Throw
        Catch ex As Exception
            ' Adds the table name to the message and keeps the original exception as
            ' InnerException, so details such as the SqlException number stay reachable.
            Throw New ApplicationException("clsDbMSABoningData.Insert: Error inserting record to table ""MSABoningData"": " & _
             ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the eight muscle columns of every row whose group ID, muscle code and hang type all
    ''' equal the given keys, on a connection it opens itself. When no row matches, nothing changes
    ''' and no error is raised, because the affected-row count is not checked. Each call overwrites
    ''' all eight columns, and an argument passed as Nothing stores NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String, ByVal intfldMSABoningDataMuscleGRL As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleRST As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleSFR As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleTSL As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleSC As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleCN As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleSSB As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleYAK As System.Nullable(Of Integer))

        Try
            Dim cmd As String
            ' Only the eight muscle columns appear in SET. The three keys are used solely in
            ' WHERE, so this statement cannot move a row to a different key.
            cmd = "UPDATE [MSABoningData] " & _
                  "SET [fldMSABoningDataMuscleGRL] = @fldMSABoningDataMuscleGRL, [fldMSABoningDataMuscleRST] = @fldMSABoningDataMuscleRST, [fldMSABoningDataMuscleSFR] = @fldMSABoningDataMuscleSFR, [fldMSABoningDataMuscleTSL] = @fldMSABoningDataMuscleTSL, [fldMSABoningDataMuscleSC] = @fldMSABoningDataMuscleSC, [fldMSABoningDataMuscleCN] = @fldMSABoningDataMuscleCN, [fldMSABoningDataMuscleSSB] = @fldMSABoningDataMuscleSSB, [fldMSABoningDataMuscleYAK] = @fldMSABoningDataMuscleYAK " & _
                  "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            ' This method owns the connection. The Using disposes it even when the command throws,
            ' so the error path does not leave it open.
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)

                ' Opening happens before the command is built, so a bad connection string or an
                ' unreachable server fails here and is wrapped by the same handler.
                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(cmd, cnDatabase)

                    cmdToExecute.CommandTimeout = 30

                    cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                    cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                    cmdToExecute.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = strfldMSAMuscleHangType
                    ' A Nullable with no value is sent as DBNull.Value, which SQL Server stores as
                    ' NULL. For example, Nothing for GRL and 5 for RST sets GRL to NULL and RST to
                    ' 5. The same pattern repeats for each of the eight columns.
                    If Not intfldMSABoningDataMuscleGRL.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = DBNull.Value
                    Else
                        ' This branch runs only when HasValue is True, so the Nullable boxes to
                        ' its plain Integer value.
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = intfldMSABoningDataMuscleGRL
                    End If
                    If Not intfldMSABoningDataMuscleRST.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = intfldMSABoningDataMuscleRST
                    End If
                    If Not intfldMSABoningDataMuscleSFR.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = intfldMSABoningDataMuscleSFR
                    End If
                    If Not intfldMSABoningDataMuscleTSL.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = intfldMSABoningDataMuscleTSL
                    End If
                    If Not intfldMSABoningDataMuscleSC.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = intfldMSABoningDataMuscleSC
                    End If
                    If Not intfldMSABoningDataMuscleCN.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = intfldMSABoningDataMuscleCN
                    End If
                    If Not intfldMSABoningDataMuscleSSB.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = intfldMSABoningDataMuscleSSB
                    End If
                    If Not intfldMSABoningDataMuscleYAK.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = intfldMSABoningDataMuscleYAK
                    End If
                    ' The rows-affected count is discarded here too, so a key with no matching row
                    ' goes unnoticed.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' The explicit Close runs only on success. On failure, the enclosing Using closes
                ' the connection during disposal.
                cnDatabase.Close()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' All Update overloads use the same message, so the inner exception's stack trace
            ' shows which overload failed.
            Throw New ApplicationException("clsDbMSABoningData.Update: Error updating record in table ""MSABoningData"": " & _
             ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same statement as the typed overload, but takes every value from the row, keys
    ''' included. The row's key fields choose the record, and its muscle fields replace the stored
    ''' ones.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbMSABoningData.clsDrMSABoningData)

        Try
            Dim cmd As String
            cmd = "UPDATE [MSABoningData] " & _
                  "SET [fldMSABoningDataMuscleGRL] = @fldMSABoningDataMuscleGRL, [fldMSABoningDataMuscleRST] = @fldMSABoningDataMuscleRST, [fldMSABoningDataMuscleSFR] = @fldMSABoningDataMuscleSFR, [fldMSABoningDataMuscleTSL] = @fldMSABoningDataMuscleTSL, [fldMSABoningDataMuscleSC] = @fldMSABoningDataMuscleSC, [fldMSABoningDataMuscleCN] = @fldMSABoningDataMuscleCN, [fldMSABoningDataMuscleSSB] = @fldMSABoningDataMuscleSSB, [fldMSABoningDataMuscleYAK] = @fldMSABoningDataMuscleYAK " & _
                  "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)

                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(cmd, cnDatabase)

                    cmdToExecute.CommandTimeout = 30

                    ' If the row's key fields differ from the stored keys, for example after a key
                    ' was edited in the row, this updates a different record or none at all.
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningGroupID)
                    cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleCode)
                    cmdToExecute.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleHangType)
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleGRL)
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleRST)
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSFR)
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleTSL)
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSC)
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleCN)
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSSB)
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleYAK)
                    cmdToExecute.ExecuteNonQuery()

                End Using

                cnDatabase.Close()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Update: Error updating record in table ""MSABoningData"": " & _
             ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates only the columns the caller supplies, on a connection it opens itself. Each
    ''' SqlParameter's column is its name without the leading '@', so every parameter name must
    ''' match a column of MSABoningData exactly.
    ''' </summary>
    Friend Shared Sub Update(ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim cmd As String
        Dim lSetClauses As New List(Of String)

        Try

            ' Builds one SET clause per parameter, in the order given. For example,
            ' "@fldMSABoningDataMuscleGRL" and "@fldMSABoningDataMuscleSC" produce "SET
            ' [fldMSABoningDataMuscleGRL] = @fldMSABoningDataMuscleGRL, [fldMSABoningDataMuscleSC]
            ' = @fldMSABoningDataMuscleSC".
            For Each oParam As SqlClient.SqlParameter In aspParams
                ' This check runs before any connection is opened. Because the Throw is inside the
                ' Try, the general handler catches it, so the caller sees it wrapped once more
                ' behind the Update error text.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                ' TrimStart removes every leading '@'. The remaining name goes into the SQL text
                ' as the bracketed column identifier, so the parameter name and the column name
                ' must agree.
                lSetClauses.Add("[" & oParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            ' With an empty ParamArray the SET list is empty, so the server rejects the statement
            ' and that error comes back wrapped like any other.
            cmd = "UPDATE [MSABoningData] " & _
                  "SET " & String.Join(", ", lSetClauses.ToArray) & _
                  " WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)

                cnDatabase.Open()

                Using cmdToExecute As New SqlCommand(cmd, cnDatabase)

                    cmdToExecute.CommandTimeout = 30

                    ' This method adds the three key parameters itself, so the caller's array
                    ' should hold only columns to set. A caller parameter with one of these names
                    ' would appear twice in the command and would also land in SET.
                    cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                    cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                    cmdToExecute.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = strfldMSAMuscleHangType
                    ' AddRange attaches the caller's own SqlParameter objects, not copies. A
                    ' SqlParameter can belong to only one parameter collection, so passing the
                    ' same instances to another command afterwards throws.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    cmdToExecute.ExecuteNonQuery()

                End Using

                cnDatabase.Close()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Update: Error updating record in table ""MSABoningData"": " & _
             ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Does the same as the first typed overload, but on the caller's already open connection,
    ''' without a transaction, and leaves the connection open. It cannot run on a connection with a
    ''' pending local transaction, because SqlClient requires the command to carry that transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String, ByVal intfldMSABoningDataMuscleGRL As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleRST As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleSFR As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleTSL As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleSC As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleCN As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleSSB As System.Nullable(Of Integer), ByVal intfldMSABoningDataMuscleYAK As System.Nullable(Of Integer))

        Try
            Dim cmd As String
            cmd = "UPDATE [MSABoningData] " & _
                  "SET [fldMSABoningDataMuscleGRL] = @fldMSABoningDataMuscleGRL, [fldMSABoningDataMuscleRST] = @fldMSABoningDataMuscleRST, [fldMSABoningDataMuscleSFR] = @fldMSABoningDataMuscleSFR, [fldMSABoningDataMuscleTSL] = @fldMSABoningDataMuscleTSL, [fldMSABoningDataMuscleSC] = @fldMSABoningDataMuscleSC, [fldMSABoningDataMuscleCN] = @fldMSABoningDataMuscleCN, [fldMSABoningDataMuscleSSB] = @fldMSABoningDataMuscleSSB, [fldMSABoningDataMuscleYAK] = @fldMSABoningDataMuscleYAK " & _
                  "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            ' No transaction is attached, so under SQL Server's default autocommit mode the update
            ' commits as soon as it executes.
            Using cmdToExecute As New SqlCommand(cmd, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                cmdToExecute.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = strfldMSAMuscleHangType
                ' Uses the same NULL mapping as the self-connecting overload: no value becomes
                ' DBNull.Value, otherwise the Integer is sent.
                If Not intfldMSABoningDataMuscleGRL.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = intfldMSABoningDataMuscleGRL
                End If
                If Not intfldMSABoningDataMuscleRST.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = intfldMSABoningDataMuscleRST
                End If
                If Not intfldMSABoningDataMuscleSFR.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = intfldMSABoningDataMuscleSFR
                End If
                If Not intfldMSABoningDataMuscleTSL.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = intfldMSABoningDataMuscleTSL
                End If
                If Not intfldMSABoningDataMuscleSC.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = intfldMSABoningDataMuscleSC
                End If
                If Not intfldMSABoningDataMuscleCN.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = intfldMSABoningDataMuscleCN
                End If
                If Not intfldMSABoningDataMuscleSSB.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = intfldMSABoningDataMuscleSSB
                End If
                If Not intfldMSABoningDataMuscleYAK.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = intfldMSABoningDataMuscleYAK
                End If
                ' The connection is neither closed nor disposed here; it stays with the caller,
                ' open, even after an exception.
                cmdToExecute.ExecuteNonQuery()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Update: Error updating record in table ""MSABoningData"": " & _
             ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Does the same as the row-based overload on the caller's open connection. Keys and muscle
    ''' values come from drRow, and the connection is left open afterwards.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbMSABoningData.clsDrMSABoningData)

        Try
            Dim cmd As String
            cmd = "UPDATE [MSABoningData] " & _
                  "SET [fldMSABoningDataMuscleGRL] = @fldMSABoningDataMuscleGRL, [fldMSABoningDataMuscleRST] = @fldMSABoningDataMuscleRST, [fldMSABoningDataMuscleSFR] = @fldMSABoningDataMuscleSFR, [fldMSABoningDataMuscleTSL] = @fldMSABoningDataMuscleTSL, [fldMSABoningDataMuscleSC] = @fldMSABoningDataMuscleSC, [fldMSABoningDataMuscleCN] = @fldMSABoningDataMuscleCN, [fldMSABoningDataMuscleSSB] = @fldMSABoningDataMuscleSSB, [fldMSABoningDataMuscleYAK] = @fldMSABoningDataMuscleYAK " & _
                  "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            ' Runs without a transaction, so the same pending-transaction rule applies as for the
            ' typed overload on a caller connection.
            Using cmdToExecute As New SqlCommand(cmd, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningGroupID)
                cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleCode)
                cmdToExecute.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleHangType)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleGRL)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleRST)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSFR)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleTSL)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSC)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleCN)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSSB)
                cmdToExecute.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleYAK)
                cmdToExecute.ExecuteNonQuery()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Update: Error updating record in table ""MSABoningData"": " & _
             ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Does the same as the ParamArray overload, including the '@' check, the SET building and the
    ''' empty-array behaviour, but on the caller's open connection, which it leaves open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim cmd As String
        Dim lSetClauses As New List(Of String)

        Try

            ' Each SqlParameter must be named "@" plus a column name. A name such as
            ' "@fldMSABoningDataMuscleCN" becomes the clause "[fldMSABoningDataMuscleCN] =
            ' @fldMSABoningDataMuscleCN".
            For Each oParam As SqlClient.SqlParameter In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                lSetClauses.Add("[" & oParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next

            cmd = "UPDATE [MSABoningData] " & _
                  "SET " & String.Join(", ", lSetClauses.ToArray) & _
                  " WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            ' Only the SQL text differs from call to call; the key WHERE clause is always the same
            ' three-column match.
            Using cmdToExecute As New SqlCommand(cmd, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
                cmdToExecute.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = strfldMSAMuscleHangType
                ' The caller's parameters stay attached to this command's collection after the
                ' call, so the same instances cannot be given to another command.
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Update: Error updating record in table ""MSABoningData"": " & _
             ex.Message, ex)
        End Try

    End Sub

End Class
