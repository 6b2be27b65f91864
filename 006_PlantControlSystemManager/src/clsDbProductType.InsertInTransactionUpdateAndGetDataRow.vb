' Writes and reads rows of the ProductType table with parameterized ADO.NET commands for the
' clsDbProductType class. Two insert routines take a clsDrProductType row inside a caller's
' connection and transaction; the automatic-key routine then reads the new identity back into that
' row. The Update overloads come in three connection modes: opening their own connection from
' Connection.PcsConnectionString, reusing a caller's open connection, or reusing a caller's
' connection and transaction. Each mode takes explicit values, a typed row or a list of
' SqlParameters. Every routine rethrows thread aborts unchanged and wraps any other failure in an
' ApplicationException that keeps the original as its inner exception.
Option Strict On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbProductType

    ''' <summary>
    ''' Inserts every column except fldProductTypeID, leaving the key to the database, then stores
    ''' the generated key into drRow so the caller's row matches the stored record. Both commands
    ''' run on scConnection under stTransaction, so the connection must already be open. Nothing
    ''' here commits; the caller decides whether to commit or roll back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrProductType)
        Try
            Dim strSql As String
            strSql = "INSERT INTO [ProductType] ([fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
             "VALUES (@fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds bounds each statement; a slower statement raises a timeout that
                ' the Catch below wraps like any other error.
                cmdToExecute.CommandTimeout = 30
                ' Row values go into the parameters as they are, so a DBNull in the row is sent as
                ' SQL NULL, and a value the server cannot convert fails only when the command
                ' executes.
                cmdToExecute.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductTypeDescription)
                cmdToExecute.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeActive)
                cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeOrder)
                cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeIsSubOp)
                cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = drRow.Item(FieldNameProductExoGroupID)
                ' The insert must finish before the identity query below, because @@Identity
                ' reports the last identity value generated in the session.
                cmdToExecute.ExecuteNonQuery()
            End Using

            ' Runs on the same connection and transaction as the insert, because @@Identity is
            ' tracked per session and a separate connection would not see the value just
            ' generated. The boxed result of ExecuteScalar is assigned directly to the row's ID
            ' column.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                drRow.Item(FieldNamefldProductTypeID) = cmdToExecute.ExecuteScalar
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown untouched so they are not reported as ordinary data
            ' errors.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a constraint violation or a closed connection, is wrapped
            ' with the method and table name so the caller can see where it failed, and the
            ' original stays reachable through InnerException.
            Throw New System.ApplicationException("clsDbProductType.InsertAutoKeys: Error inserting record to table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a row whose fldProductTypeID the caller has already set, so no identity read-back is
    ''' done and the caller's transaction again decides the outcome. When the key column is an
    ''' identity column, the session must have IDENTITY_INSERT enabled for ProductType before this
    ''' call, because this method does not set it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrProductType)
        Try
            Dim strSql As String
            strSql = "INSERT INTO [ProductType] ([fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID]) " & _
             "VALUES (@fldProductTypeID, @fldProductTypeDescription, @fldProductTypeActive, @fldProductTypeOrder, @fldProductTypeIsSubOp, @ProductExoGroupID)"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The key is bound from the row like the other columns, so a DBNull or an
                ' already-used key in drRow surfaces as a server error wrapped below.
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeID)
                cmdToExecute.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductTypeDescription)
                cmdToExecute.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeActive)
                cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeOrder)
                cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeIsSubOp)
                cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = drRow.Item(FieldNameProductExoGroupID)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Insert: Error inserting record to table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens its own connection, so it runs outside any transaction the caller holds and its change
    ''' takes effect at once. Description and Active are always written as given, and only the three
    ''' Nullable arguments can set a column to NULL. No error is raised when no row has the given
    ''' ID, because the affected-row count from ExecuteNonQuery is not used.
    ''' </summary>
    Friend Shared Sub Update(ByVal intfldProductTypeID As Int32, ByVal strfldProductTypeDescription As String, ByVal blnfldProductTypeActive As Boolean, ByVal intfldProductTypeOrder As Nullable(Of Int32), ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean), ByVal intProductExoGroupID As Nullable(Of Int32))
        Try
            Dim strSql As String
            strSql = "UPDATE [ProductType] SET [fldProductTypeDescription] = @fldProductTypeDescription, [fldProductTypeActive] = @fldProductTypeActive, [fldProductTypeOrder] = @fldProductTypeOrder, [fldProductTypeIsSubOp] = @fldProductTypeIsSubOp, [ProductExoGroupID] = @ProductExoGroupID " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            ' The Using block closes and disposes the connection even when the command throws; the
            ' explicit Close further down runs only on success.
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                    cmdToExecute.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = strfldProductTypeDescription
                    cmdToExecute.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = blnfldProductTypeActive
                    ' An empty Nullable maps to DBNull.Value so the column becomes NULL: for
                    ' example, intfldProductTypeOrder = Nothing writes NULL, while 3 writes 3. The
                    ' condition parses as Not (HasValue = True), which is simply Not HasValue.
                    If Not intfldProductTypeOrder.HasValue = True Then
                        cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = intfldProductTypeOrder
                    End If

                    If Not blnfldProductTypeIsSubOp.HasValue = True Then
                        cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = blnfldProductTypeIsSubOp
                    End If

                    If Not intProductExoGroupID.HasValue = True Then
                        cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = intProductExoGroupID
                    End If

                    cmdToExecute.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Update: Error updating record in table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same statement as the value overload, but takes every value, including the key used
    ''' in WHERE, from drRow, so DBNulls in the row reach the database as NULL without the Nullable
    ''' branching. It runs on a private connection, so the change takes effect at once.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrProductType)
        Try
            Dim strSql As String
            strSql = "UPDATE [ProductType] SET [fldProductTypeDescription] = @fldProductTypeDescription, [fldProductTypeActive] = @fldProductTypeActive, [fldProductTypeOrder] = @fldProductTypeOrder, [fldProductTypeIsSubOp] = @fldProductTypeIsSubOp, [ProductExoGroupID] = @ProductExoGroupID " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The WHERE key is read from the row's current value, so if the key was
                    ' changed in the row, a different record, or none, is updated.
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeID)
                    cmdToExecute.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductTypeDescription)
                    cmdToExecute.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeActive)
                    cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeOrder)
                    cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeIsSubOp)
                    cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = drRow.Item(FieldNameProductExoGroupID)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Update: Error updating record in table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by the supplied parameters, on a private connection whose
    ''' change takes effect at once. Each parameter name without its leading @ is used as the column
    ''' name, so names must match ProductType columns exactly, and the caller sets each parameter's
    ''' type and value.
    ''' </summary>
    Friend Shared Sub Update(ByVal intfldProductTypeID As Int32, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSql As String
        Dim strSqlParams As List(Of String) = New List(Of String)
        Try
            ' Builds one SET fragment per parameter: @fldProductTypeOrder yields
            ' [fldProductTypeOrder] = @fldProductTypeOrder, and two parameters join as "[a] = @a,
            ' [b] = @b". With no parameters the SET list is empty, the server rejects the
            ' statement, and the Catch reports it.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A name without @ would give a column reference with no matching placeholder, so
                ' it is refused before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only leading @ characters are trimmed and the rest of the name is placed between
                ' brackets in the SQL text, so the column list depends entirely on the names
                ' callers build.
                strSqlParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            strSql = "UPDATE [ProductType] SET " & String.Join(", ", strSqlParams.ToArray()) & " " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The method adds the key parameter itself, so callers must not also pass
                    ' @fldProductTypeID in aspParams. A duplicate name makes the command fail, and
                    ' it would also put the key into the SET list.
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                    ' AddRange attaches the caller's own SqlParameter objects, which then belong
                    ' to this command's collection, so passing the same instances to another
                    ' command raises an error.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Update: Error updating record in table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open and which the method neither opens
    ''' nor closes. Without a transaction argument the command is not enlisted, so it cannot run
    ''' while the connection has an active local transaction; use the overload that takes
    ''' stTransaction in that case.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldProductTypeID As Int32, ByVal strfldProductTypeDescription As String, ByVal blnfldProductTypeActive As Boolean, ByVal intfldProductTypeOrder As Nullable(Of Int32), ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean), ByVal intProductExoGroupID As Nullable(Of Int32))
        Try
            Dim strSql As String
            strSql = "UPDATE [ProductType] SET [fldProductTypeDescription] = @fldProductTypeDescription, [fldProductTypeActive] = @fldProductTypeActive, [fldProductTypeOrder] = @fldProductTypeOrder, [fldProductTypeIsSubOp] = @fldProductTypeIsSubOp, [ProductExoGroupID] = @ProductExoGroupID " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                cmdToExecute.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = strfldProductTypeDescription
                cmdToExecute.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = blnfldProductTypeActive
                If Not intfldProductTypeOrder.HasValue = True Then
                    cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = intfldProductTypeOrder
                End If

                If Not blnfldProductTypeIsSubOp.HasValue = True Then
                    cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = blnfldProductTypeIsSubOp
                End If

                If Not intProductExoGroupID.HasValue = True Then
                    cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = intProductExoGroupID
                End If

                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Update: Error updating record in table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on the caller's open connection: values, including DBNulls and the key for
    ''' WHERE, come straight from drRow, and the connection is left open for the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrProductType)
        Try
            Dim strSql As String
            strSql = "UPDATE [ProductType] SET [fldProductTypeDescription] = @fldProductTypeDescription, [fldProductTypeActive] = @fldProductTypeActive, [fldProductTypeOrder] = @fldProductTypeOrder, [fldProductTypeIsSubOp] = @fldProductTypeIsSubOp, [ProductExoGroupID] = @ProductExoGroupID " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeID)
                cmdToExecute.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductTypeDescription)
                cmdToExecute.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeActive)
                cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeOrder)
                cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeIsSubOp)
                cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = drRow.Item(FieldNameProductExoGroupID)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Update: Error updating record in table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial-column update on the caller's open connection. The SET list is built from the
    ''' parameter names as in the private-connection version, so the same rules on @ prefixes, empty
    ''' lists and the key parameter apply.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldProductTypeID As Int32, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSql As String
        Dim strSqlParams As List(Of String) = New List(Of String)
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strSqlParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            strSql = "UPDATE [ProductType] SET " & String.Join(", ", strSqlParams.ToArray()) & " " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Update: Error updating record in table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction, so the change becomes permanent only when the caller
    ''' commits and is undone on rollback. The Nullable arguments map to NULL as in the other value
    ''' overloads.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldProductTypeID As Int32, ByVal strfldProductTypeDescription As String, ByVal blnfldProductTypeActive As Boolean, ByVal intfldProductTypeOrder As Nullable(Of Int32), ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean), ByVal intProductExoGroupID As Nullable(Of Int32))
        Try
            Dim strSql As String
            strSql = "UPDATE [ProductType] SET [fldProductTypeDescription] = @fldProductTypeDescription, [fldProductTypeActive] = @fldProductTypeActive, [fldProductTypeOrder] = @fldProductTypeOrder, [fldProductTypeIsSubOp] = @fldProductTypeIsSubOp, [ProductExoGroupID] = @ProductExoGroupID " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            ' Passing stTransaction enlists the command, and it must be the transaction currently
            ' open on scConnection or the command fails when executed.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                cmdToExecute.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = strfldProductTypeDescription
                cmdToExecute.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = blnfldProductTypeActive
                If Not intfldProductTypeOrder.HasValue = True Then
                    cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = intfldProductTypeOrder
                End If

                If Not blnfldProductTypeIsSubOp.HasValue = True Then
                    cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = blnfldProductTypeIsSubOp
                End If

                If Not intProductExoGroupID.HasValue = True Then
                    cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = intProductExoGroupID
                End If

                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Update: Error updating record in table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based form of the transactional update, letting a caller combine it with InsertAutoKeys
    ''' or InsertManualKeys in one unit of work that commits or rolls back together.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrProductType)
        Try
            Dim strSql As String
            strSql = "UPDATE [ProductType] SET [fldProductTypeDescription] = @fldProductTypeDescription, [fldProductTypeActive] = @fldProductTypeActive, [fldProductTypeOrder] = @fldProductTypeOrder, [fldProductTypeIsSubOp] = @fldProductTypeIsSubOp, [ProductExoGroupID] = @ProductExoGroupID " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeID)
                cmdToExecute.Parameters.Add("@fldProductTypeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductTypeDescription)
                cmdToExecute.Parameters.Add("@fldProductTypeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeActive)
                cmdToExecute.Parameters.Add("@fldProductTypeOrder", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeOrder)
                cmdToExecute.Parameters.Add("@fldProductTypeIsSubOp", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTypeIsSubOp)
                cmdToExecute.Parameters.Add("@ProductExoGroupID", SqlDbType.Int).Value = drRow.Item(FieldNameProductExoGroupID)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Update: Error updating record in table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the partial-column update: the SET list comes from the parameter names
    ''' and the command is enlisted in stTransaction, so the listed columns change only if the
    ''' caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldProductTypeID As Int32, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSql As String
        Dim strSqlParams As List(Of String) = New List(Of String)
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strSqlParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            strSql = "UPDATE [ProductType] SET " & String.Join(", ", strSqlParams.ToArray()) & " " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductType.Update: Error updating record in table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every ProductType row into a clsDtProductType and returns the first row the server
    ''' sends, or Nothing when the table is empty. The query has no WHERE or ORDER BY, so the server
    ''' decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrProductType
        ' Starts as Nothing so that an empty result makes the function return Nothing.
        GetDataRow = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
             "FROM [ProductType]"

            Using cnConnection As SqlClient.SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The connection is already open, so Fill uses it and leaves it open. The cast
                    ' below relies on clsDtProductType producing clsDrProductType rows.
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtTable As clsDtProductType = New clsDtProductType
                            daAdapter.Fill(dtTable)
                            ' Only row 0 is returned; any further rows stay in the table that the
                            ' Using block disposes.
                            If dtTable.Rows.Count > 0 Then GetDataRow = CType(dtTable.Rows(0), clsDrProductType)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Retrieval failures are wrapped the same way as write failures, naming this method
            ' and keeping the original exception inside.
            Throw New System.ApplicationException("clsDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function
End Class
