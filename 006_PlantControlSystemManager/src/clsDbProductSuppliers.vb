' Inserts and updates rows of the ProductSuppliers table with parameterised SQL commands. Each
' operation comes in up to three connection modes: the method opens its own connection from
' modGlobals.Connection.PcsConnectionString, it runs on an open connection the caller supplies, or
' it runs on the caller's connection inside the caller's transaction. Column values arrive either
' as typed arguments, where Nothing or an empty Nullable is written as DBNull, or from a
' clsDrProductSuppliers indexed by the FieldName constants. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException naming the
' method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductSuppliers

    ''' <summary>
    ''' Each FieldName constant is a column name and is used as the indexer key when reading a
    ''' clsDrProductSuppliers. The FieldType constant beside it matches the SqlDbType that every
    ''' command in this class gives the parameter for that column. If a column's type changes, the
    ''' constant and the hard-coded SqlDbType in each Parameters.Add call must be changed together.
    ''' </summary>
    Public Const FieldNameProductSuppliersID As String = "ProductSuppliersID"
    Public Const FieldTypeProductSuppliersID As SqlDbType = SqlDbType.UniqueIdentifier
    Public Const FieldNamefldProductCode As String = "fldProductCode"
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNamefldSupplierCode As String = "fldSupplierCode"
    Public Const FieldTypefldSupplierCode As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameProductSuppliersOrder As String = "ProductSuppliersOrder"
    Public Const FieldTypeProductSuppliersOrder As SqlDbType = SqlDbType.Int
    Public Const FieldNameProductSuppliersCode As String = "ProductSuppliersCode"
    Public Const FieldTypeProductSuppliersCode As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameProductSuppliersIsActive As String = "ProductSuppliersIsActive"
    Public Const FieldTypeProductSuppliersIsActive As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Self-contained insert: opens a connection, runs one INSERT, and closes the connection. It
    ''' cannot join a transaction, so it suits single-row writes only; callers that must combine
    ''' several writes atomically use the overload that takes a connection and transaction. Nullable
    ''' and reference arguments are mapped to DBNull so the columns receive SQL NULL.
    ''' </summary>
    Friend Shared Sub Insert(ByVal guidProductSuppliersID As System.Guid, ByVal strfldProductCode As String, ByVal strfldSupplierCode As String, ByVal intProductSuppliersOrder As System.Nullable(Of Integer), ByVal strProductSuppliersCode As String, ByVal blnProductSuppliersIsActive As System.Nullable(Of Boolean))
        Try
            ' The caller supplies the row key, so the database does not generate it. A key already
            ' in use fails only if the table enforces uniqueness on that column.
            Dim strSql As String = "INSERT INTO [ProductSuppliers] ([ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]) VALUES (@ProductSuppliersID, @fldProductCode, @fldSupplierCode, @ProductSuppliersOrder, @ProductSuppliersCode, @ProductSuppliersIsActive)"
            ' The Using block disposes the connection even when ExecuteNonQuery throws, so a
            ' failed insert still returns the connection.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds; a statement that runs longer raises a SqlException, which
                    ' the catch below wraps like any other failure.
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = guidProductSuppliersID
                    ' A parameter whose Value is Nothing is not sent as NULL, so a missing string
                    ' must be replaced with DBNull.Value explicitly. The same check is repeated
                    ' for each nullable column.
                    If strfldProductCode Is Nothing Then
                        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = strfldProductCode
                    End If
                    If strfldSupplierCode Is Nothing Then
                        cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = strfldSupplierCode
                    End If
                    ' HasValue chooses between the boxed integer and DBNull. For example, Nothing
                    ' writes NULL and 3 writes 3 to ProductSuppliersOrder.
                    If intProductSuppliersOrder.HasValue Then
                        cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = intProductSuppliersOrder
                    Else
                        cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = DBNull.Value
                    End If
                    If strProductSuppliersCode Is Nothing Then
                        cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = strProductSuppliersCode
                    End If
                    If blnProductSuppliersIsActive.HasValue Then
                        cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = blnProductSuppliersIsActive
                    Else
                        cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = DBNull.Value
                    End If
                    ' The affected-row count is discarded; success means only that no exception
                    ' was raised.
                    cmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as-is so that a thread abort is not disguised as a data error by the
            ' wrapping catch that follows.
            Throw
        Catch ex As System.Exception
            ' The original exception is kept as InnerException, so callers can still inspect the
            ' SqlException's number and details.
            Throw New System.ApplicationException("clsDbProductSuppliers.Insert: Error inserting record to table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts using the values held in a clsDrProductSuppliers, including its ProductSuppliersID.
    ''' No Nothing-to-DBNull mapping happens here: whatever the row's indexer returns for each field
    ''' name is sent as the parameter value.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrProductSuppliers)
        Try
            Dim strSql As String = "INSERT INTO [ProductSuppliers] ([ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]) VALUES (@ProductSuppliersID, @fldProductCode, @fldSupplierCode, @ProductSuppliersOrder, @ProductSuppliersCode, @ProductSuppliersIsActive)"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' Each value is looked up by the FieldName constant, so the indexer must
                    ' recognise all six column names, or the lookup fails before the command runs.
                    cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductSuppliersID)
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProductCode)
                    cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierCode)
                    cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = drRow(FieldNameProductSuppliersOrder)
                    cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = drRow(FieldNameProductSuppliersCode)
                    cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = drRow(FieldNameProductSuppliersIsActive)
                    cmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.Insert: Error inserting record to table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a connection the caller owns. The connection must already be open and is neither
    ''' opened nor closed here, which lets the caller issue several commands over one connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal guidProductSuppliersID As System.Guid, ByVal strfldProductCode As String, ByVal strfldSupplierCode As String, ByVal intProductSuppliersOrder As System.Nullable(Of Integer), ByVal strProductSuppliersCode As String, ByVal blnProductSuppliersIsActive As System.Nullable(Of Boolean))
        Try
            Dim strSql As String = "INSERT INTO [ProductSuppliers] ([ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]) VALUES (@ProductSuppliersID, @fldProductCode, @fldSupplierCode, @ProductSuppliersOrder, @ProductSuppliersCode, @ProductSuppliersIsActive)"
            ' No transaction is attached to this command. If the caller has begun a local
            ' transaction on this connection, SqlClient rejects the command; use the overload that
            ' takes the transaction instead.
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = guidProductSuppliersID
                If strfldProductCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = strfldProductCode
                End If
                If strfldSupplierCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = strfldSupplierCode
                End If
                If intProductSuppliersOrder.HasValue Then
                    cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = intProductSuppliersOrder
                Else
                    cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = DBNull.Value
                End If
                If strProductSuppliersCode Is Nothing Then
                    cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = strProductSuppliersCode
                End If
                If blnProductSuppliersIsActive.HasValue Then
                    cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = blnProductSuppliersIsActive
                Else
                    cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = DBNull.Value
                End If
                ' Failures propagate after the command is disposed, but the caller's connection
                ' stays open and remains the caller's to close.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.Insert: Error inserting record to table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert on a caller-owned open connection. It combines the connection handling of
    ''' the overload above with the as-is value mapping of the first InsertManualKeys.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrProductSuppliers)
        Try
            Dim strSql As String = "INSERT INTO [ProductSuppliers] ([ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]) VALUES (@ProductSuppliersID, @fldProductCode, @fldSupplierCode, @ProductSuppliersOrder, @ProductSuppliersCode, @ProductSuppliersIsActive)"
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                ' The key comes from the row, so the caller must have set ProductSuppliersID
                ' before calling.
                cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductSuppliersID)
                cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProductCode)
                cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierCode)
                cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = drRow(FieldNameProductSuppliersOrder)
                cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = drRow(FieldNameProductSuppliersCode)
                cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = drRow(FieldNameProductSuppliersIsActive)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.Insert: Error inserting record to table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Insert that joins the caller's transaction. The row becomes permanent only when the caller
    ''' commits stTransaction, and it is discarded on rollback. Null mapping is the same as in the
    ''' other typed Insert overloads.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidProductSuppliersID As System.Guid, ByVal strfldProductCode As String, ByVal strfldSupplierCode As String, ByVal intProductSuppliersOrder As System.Nullable(Of Integer), ByVal strProductSuppliersCode As String, ByVal blnProductSuppliersIsActive As System.Nullable(Of Boolean))
        Try
            Dim strSql As String = "INSERT INTO [ProductSuppliers] ([ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]) VALUES (@ProductSuppliersID, @fldProductCode, @fldSupplierCode, @ProductSuppliersOrder, @ProductSuppliersCode, @ProductSuppliersIsActive)"
            ' The transaction is passed to the command constructor because SqlClient requires
            ' every command on a connection with a pending local transaction to carry that
            ' transaction.
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = guidProductSuppliersID
                If strfldProductCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = strfldProductCode
                End If
                If strfldSupplierCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = strfldSupplierCode
                End If
                If intProductSuppliersOrder.HasValue Then
                    cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = intProductSuppliersOrder
                Else
                    cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = DBNull.Value
                End If
                If strProductSuppliersCode Is Nothing Then
                    cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = strProductSuppliersCode
                End If
                If blnProductSuppliersIsActive.HasValue Then
                    cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = blnProductSuppliersIsActive
                Else
                    cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = DBNull.Value
                End If
                ' An error here does not roll back the transaction; the caller decides whether to
                ' roll back after catching the ApplicationException.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.Insert: Error inserting record to table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction, so several rows can be added atomically by
    ''' calling it repeatedly with the same connection and transaction.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrProductSuppliers)
        Try
            Dim strSql As String = "INSERT INTO [ProductSuppliers] ([ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive]) VALUES (@ProductSuppliersID, @fldProductCode, @fldSupplierCode, @ProductSuppliersOrder, @ProductSuppliersCode, @ProductSuppliersIsActive)"
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' Values are taken from the row exactly as its indexer returns them; any null
                ' column must already be represented in a form SqlClient accepts.
                cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductSuppliersID)
                cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProductCode)
                cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierCode)
                cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = drRow(FieldNameProductSuppliersOrder)
                cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = drRow(FieldNameProductSuppliersCode)
                cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = drRow(FieldNameProductSuppliersIsActive)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.Insert: Error inserting record to table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Overwrites every non-key column of the row identified by guidProductSuppliersID, opening and
    ''' closing its own connection. Passing Nothing for a column does not leave it unchanged; it
    ''' sets that column to NULL. To change only some columns, use the ParamArray overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidProductSuppliersID As System.Guid, ByVal strfldProductCode As String, ByVal strfldSupplierCode As String, ByVal intProductSuppliersOrder As System.Nullable(Of Integer), ByVal strProductSuppliersCode As String, ByVal blnProductSuppliersIsActive As System.Nullable(Of Boolean))
        Try
            ' The key appears only in the WHERE clause and is never itself updated.
            Dim strSql As String = "UPDATE [ProductSuppliers] SET [fldProductCode] = @fldProductCode, [fldSupplierCode] = @fldSupplierCode, [ProductSuppliersOrder] = @ProductSuppliersOrder, [ProductSuppliersCode] = @ProductSuppliersCode, [ProductSuppliersIsActive] = @ProductSuppliersIsActive WHERE [ProductSuppliersID] = @ProductSuppliersID"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' The order in which parameters are added does not matter, because SqlClient
                    ' matches them to the statement by name.
                    cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = guidProductSuppliersID
                    If strfldProductCode Is Nothing Then
                        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = strfldProductCode
                    End If
                    If strfldSupplierCode Is Nothing Then
                        cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = strfldSupplierCode
                    End If
                    If intProductSuppliersOrder.HasValue Then
                        cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = intProductSuppliersOrder
                    Else
                        cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = DBNull.Value
                    End If
                    If strProductSuppliersCode Is Nothing Then
                        cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = strProductSuppliersCode
                    End If
                    If blnProductSuppliersIsActive.HasValue Then
                        cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = blnProductSuppliersIsActive
                    Else
                        cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = DBNull.Value
                    End If
                    ' If no row has this key, the UPDATE affects zero rows and, because the count
                    ' is ignored, the call returns normally with nothing changed.
                    cmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.Update: Error updating record in table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full-row update driven by a clsDrProductSuppliers. The row's ProductSuppliersID selects the
    ''' record, and its other five values replace the stored ones.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrProductSuppliers)
        Try
            Dim strSql As String = "UPDATE [ProductSuppliers] SET [fldProductCode] = @fldProductCode, [fldSupplierCode] = @fldSupplierCode, [ProductSuppliersOrder] = @ProductSuppliersOrder, [ProductSuppliersCode] = @ProductSuppliersCode, [ProductSuppliersIsActive] = @ProductSuppliersIsActive WHERE [ProductSuppliersID] = @ProductSuppliersID"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' Both the key that selects the row and the new values come from the same
                    ' object, so changing the ID in the row targets a different record rather than
                    ' renaming this one.
                    cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductSuppliersID)
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProductCode)
                    cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierCode)
                    cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = drRow(FieldNameProductSuppliersOrder)
                    cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = drRow(FieldNameProductSuppliersCode)
                    cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = drRow(FieldNameProductSuppliersIsActive)
                    cmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.Update: Error updating record in table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Partial update that sets only the columns the caller passes as SqlParameters. Each parameter
    ''' name, minus its '@', is taken as the column name, so the caller controls which columns are
    ''' written and their types and values.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidProductSuppliersID As System.Guid, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String
        Dim astrAssignments As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' A name without the prefix throws inside the Try block, so it reaches the caller
                ' wrapped a second time, as an ApplicationException whose message starts with
                ' "clsDbProductSuppliers.Update".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                Else
                    ' TrimStart removes every leading '@'. For example, parameters
                    ' @ProductSuppliersOrder and @ProductSuppliersIsActive produce
                    ' "[ProductSuppliersOrder] = @ProductSuppliersOrder" and
                    ' "[ProductSuppliersIsActive] = @ProductSuppliersIsActive".
                    astrAssignments.Add("[" + spParam.ParameterName.TrimStart(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next
            ' With the example above, the statement becomes UPDATE [ProductSuppliers] SET
            ' [ProductSuppliersOrder] = @ProductSuppliersOrder, [ProductSuppliersIsActive] =
            ' @ProductSuppliersIsActive WHERE [ProductSuppliersID] = @ProductSuppliersID. With no
            ' parameters the SET list is empty, the server rejects the statement, and the error
            ' arrives wrapped.
            strSql = "UPDATE [ProductSuppliers] SET " + String.Join(", ", astrAssignments.ToArray) + " WHERE [ProductSuppliersID] = @ProductSuppliersID"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' The key parameter is added by this method, so the caller must not pass one
                    ' named @ProductSuppliersID as well; the command would then hold two
                    ' parameters with the same name.
                    cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = guidProductSuppliersID
                    ' SqlClient allows a SqlParameter to belong to only one command's collection
                    ' at a time, so parameter objects that are still attached to another command
                    ' cause AddRange to throw.
                    cmCommand.Parameters.AddRange(aspParams)
                    cmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.Update: Error updating record in table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full-row update on a caller-owned open connection with the same Nothing-to-NULL rules as the
    ''' self-contained Update. It has no transaction argument, so it cannot be used while the
    ''' connection has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal guidProductSuppliersID As System.Guid, ByVal strfldProductCode As String, ByVal strfldSupplierCode As String, ByVal intProductSuppliersOrder As System.Nullable(Of Integer), ByVal strProductSuppliersCode As String, ByVal blnProductSuppliersIsActive As System.Nullable(Of Boolean))
        Try
            Dim strSql As String = "UPDATE [ProductSuppliers] SET [fldProductCode] = @fldProductCode, [fldSupplierCode] = @fldSupplierCode, [ProductSuppliersOrder] = @ProductSuppliersOrder, [ProductSuppliersCode] = @ProductSuppliersCode, [ProductSuppliersIsActive] = @ProductSuppliersIsActive WHERE [ProductSuppliersID] = @ProductSuppliersID"
            Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = guidProductSuppliersID
                If strfldProductCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = strfldProductCode
                End If
                If strfldSupplierCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = strfldSupplierCode
                End If
                If intProductSuppliersOrder.HasValue Then
                    cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = intProductSuppliersOrder
                Else
                    cmCommand.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = DBNull.Value
                End If
                If strProductSuppliersCode Is Nothing Then
                    cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = strProductSuppliersCode
                End If
                If blnProductSuppliersIsActive.HasValue Then
                    cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = blnProductSuppliersIsActive
                Else
                    cmCommand.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = DBNull.Value
                End If
                ' The connection is left open for the caller; only the command is disposed when
                ' this method returns.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.Update: Error updating record in table ""ProductSuppliers"": " + ex.Message, ex)
        End Try
    End Sub


End Class
