' Reads and writes rows of the [BatchProduct] table through parameterised SQL commands. Each
' method builds one statement, binds values from either a typed row or separate arguments, and
' runs it. The Update overloads come in three families. Some open and close their own connection
' from modGlobals.Connection.PcsConnectionString. Some run on an open connection the caller owns.
' The rest also enlist in the caller's SqlTransaction, leaving commit and rollback to the caller.
' Both insert methods take a transaction, and the auto-key insert stores the generated identity in
' the caller's row so a later row-based Update targets that record.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchProduct
    Inherits Object

    '''<summary>Insert record using auto-increment keys and given SqlTransaction</summary>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrBatchProduct)
        ' Two commands run on the same connection and transaction, the INSERT first and then the
        ' identity read. Their order matters because @@Identity reports the last identity value
        ' generated in this session, so the read has to follow the insert directly.
        Try
            ' Insert record in base table [BatchProduct]
            Using cmdTemp As New SqlClient.SqlCommand( _
                            "INSERT INTO [BatchProduct] ([fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) VALUES (@fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)", _
                            scConnection, stTransaction)
                ' The timeout is in seconds, and every command in this class uses the same
                ' 30-second limit.
                cmdTemp.CommandTimeout = 30
                ' fldBatchProductID is left out of the column list so the server supplies it. The
                ' other values come straight from the row, so a DBNull stored in a column reaches
                ' the server as NULL.
                cmdTemp.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                cmdTemp.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                ' Quantity and weight are bound as SQL money rather than decimal, so a Decimal
                ' outside the money range makes the command fail.
                cmdTemp.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductQuantity)
                cmdTemp.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductWeight)
                cmdTemp.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductBatchNo)
                ' A Date still holding its default value lies outside the SQL datetime range, so
                ' the insert fails and the error is wrapped below.
                cmdTemp.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchProductUsedBy)
                ' The affected-row count is discarded. Any server-side rejection of the insert
                ' surfaces as a SqlException and is wrapped by the general handler.
                cmdTemp.ExecuteNonQuery()
            End Using    ' cmdTemp

            ' Fetch the auto-increment field(s) for this table: [BatchProduct]
            Using cmdTemp As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' This uses the same connection and transaction as the insert, because the
                ' identity value belongs to the session that produced it.
                cmdTemp.CommandTimeout = 30
                ' The generated key is written back into the caller's row, so this call changes
                ' the row object. ExecuteScalar returns the first column of the first result row
                ' as an Object, which is stored without conversion here.
                drRow(FieldNamefldBatchProductID) = cmdTemp.ExecuteScalar()
            End Using    ' cmdTemp

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so a thread abort is not disguised as a
            ' data error by the general handler below.
            Throw

        Catch ex As Exception
            ' Every other failure is wrapped here, keeping the original as InnerException. The
            ' insert and the identity read share one Try, so a failure in either gives the same
            ' message. Rolling back the transaction is left to the caller.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.InsertAutoKeys: Error inserting record to table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub    ' InsertAutoKeys

    '''<summary>Insert record using non auto-increment keys</summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrBatchProduct)
        ' Inserts with a primary key supplied by the caller and writes nothing back to the row, so
        ' fldBatchProductID must already be set in the row before the call.
        Try
            ' Insert record in base table [BatchProduct]
            Using cmdTemp As New SqlClient.SqlCommand( _
                        "INSERT INTO [BatchProduct] ([fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) VALUES (@fldBatchProductID, @fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)", _
                        scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                ' Unlike InsertAutoKeys, the key column is part of the INSERT and is bound as
                ' BigInt from the row.
                cmdTemp.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductID)
                cmdTemp.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                cmdTemp.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmdTemp.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductQuantity)
                cmdTemp.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductWeight)
                cmdTemp.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductBatchNo)
                cmdTemp.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchProductUsedBy)
                ' No identity read follows, because the key was supplied rather than generated.
                cmdTemp.ExecuteNonQuery()
            End Using    ' cmdTemp

        Catch ex As System.Threading.ThreadAbortException
            ' This is rethrown unchanged for the same reason as in InsertAutoKeys.
            Throw

        Catch ex As Exception
            ' The wrapped message carries the original exception as InnerException. The
            ' transaction stays open for the caller to roll back.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Insert: Error inserting record to table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub    ' InsertManualKeys

    '''<summary>Update record in database using SQL UPDATE command</summary>
    Friend Overloads Shared Sub Update( _
                ByVal lngfldBatchProductID As Long, _
                ByVal lngfldBatchID As Long, _
                ByVal strfldProductCode As String, _
                ByVal decfldBatchProductQuantity As Decimal, _
                ByVal decfldBatchProductWeight As Decimal, _
                ByVal strfldBatchProductBatchNo As String, _
                ByVal dtfldBatchProductUsedBy As Date)
        ' Build SQL UPDATE statement
        Dim strSQL As String = "UPDATE [BatchProduct] SET [fldBatchID] = @fldBatchID, [fldProductCode] = @fldProductCode, [fldBatchProductQuantity] = @fldBatchProductQuantity, [fldBatchProductWeight] = @fldBatchProductWeight, [fldBatchProductBatchNo] = @fldBatchProductBatchNo, [fldBatchProductUsedBy] = @fldBatchProductUsedBy WHERE [fldBatchProductID] = @fldBatchProductID"

        ' This overload opens its own connection on each call, so the update commits on its own
        ' and cannot join a transaction the caller holds on another connection.
        Try
            ' Open database connection
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open fails if the connection string is invalid or the server cannot be reached,
                ' and that error is wrapped below like any other.
                cnConnection.Open()

                ' Create new SqlCommand object
                Using cmdUpdate As New SqlClient.SqlCommand(strSQL, cnConnection)

                    ' The timeout is in seconds, the same 30-second limit as every other command
                    ' here.
                    cmdUpdate.CommandTimeout = 30

                    ' Add parameters
                    cmdUpdate.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = lngfldBatchProductID
                    ' The key appears only in the WHERE clause, so this overload can change every
                    ' column except fldBatchProductID itself.
                    cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                    ' VarChar has no explicit size, so SqlClient sizes the parameter from the
                    ' string value. A Nothing string leaves the parameter without a value, and the
                    ' server reports it as not supplied.
                    cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' Both decimals are sent as SQL money, the same as in the insert methods.
                    cmdUpdate.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = decfldBatchProductQuantity
                    cmdUpdate.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = decfldBatchProductWeight
                    cmdUpdate.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = strfldBatchProductBatchNo
                    ' A default-valued Date falls outside the SQL datetime range and makes the
                    ' update fail.
                    cmdUpdate.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = dtfldBatchProductUsedBy

                    ' Execute non-query command
                    cmdUpdate.ExecuteNonQuery()

                End Using    ' cmdUpdate

                ' Close database connection
                cnConnection.Close()

            End Using   ' cnConnection

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' If an exception occurs, the Using block has already disposed the connection before
            ' this wrapper is thrown.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Update: Error updating record in table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub    ' Update

    '''<summary>Update record in database using SQL UPDATE command</summary>
    Friend Overloads Shared Sub Update( _
        ByVal drRow As clsDrBatchProduct)
        ' Build SQL UPDATE statement
        Dim strSQL As String = "UPDATE [BatchProduct] SET [fldBatchID] = @fldBatchID, [fldProductCode] = @fldProductCode, [fldBatchProductQuantity] = @fldBatchProductQuantity, [fldBatchProductWeight] = @fldBatchProductWeight, [fldBatchProductBatchNo] = @fldBatchProductBatchNo, [fldBatchProductUsedBy] = @fldBatchProductUsedBy WHERE [fldBatchProductID] = @fldBatchProductID"

        ' This runs the same statement as the previous overload but takes the values from the
        ' row's columns. The row must already hold fldBatchProductID, for example the value
        ' InsertAutoKeys wrote back.
        Try
            ' Open database connection
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Each call opens its own connection and commits on its own.
                cnConnection.Open()

                ' Create new SqlCommand object
                Using cmdUpdate As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmdUpdate.CommandTimeout = 30

                    ' Add parameters
                    cmdUpdate.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductID)
                    ' If no record has the row's key, the UPDATE affects zero rows.
                    ' ExecuteNonQuery's count is discarded, so that case passes without an error.
                    cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                    cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    cmdUpdate.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductQuantity)
                    cmdUpdate.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductWeight)
                    cmdUpdate.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductBatchNo)
                    cmdUpdate.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchProductUsedBy)

                    ' Execute non-query command
                    cmdUpdate.ExecuteNonQuery()

                End Using    ' cmdUpdate

                ' Close database connection
                cnConnection.Close()

            End Using   ' cnConnection

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Update: Error updating record in table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub    ' Update

    '''<summary>Update record in database using given SQL parameters</summary>
    Friend Overloads Shared Sub Update(ByVal lngfldBatchProductID As Long, ByVal ParamArray aspParams() As SqlParameter)
        ' The SET list is built from the parameter names themselves. Each SqlParameter's name must
        ' therefore be '@' followed by a real column name of [BatchProduct].
        Dim aslFields As New List(Of String)
        Dim strSQL As String

        ' Form columns to update string
        Try
            ' For parameters named @fldProductCode and @fldBatchProductWeight, the loop yields
            ' "[fldProductCode] = @fldProductCode" and "[fldBatchProductWeight] =
            ' @fldBatchProductWeight". These are joined into "SET ... WHERE [fldBatchProductID] =
            ' @fldBatchProductID".
            For Each spParam As SqlParameter In aspParams
                ' Names without the prefix are rejected before any SQL is sent. This
                ' ApplicationException is raised inside the Try, so the handler below wraps it a
                ' second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' TrimStart removes every leading '@', so "@@fldX" would also map to column
                ' [fldX]. The name goes into the SQL text inside brackets, while the value travels
                ' as a parameter.
                aslFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Build SQL UPDATE statement
            strSQL = "UPDATE [BatchProduct] SET " & String.Join(", ", aslFields.ToArray()) & " WHERE [fldBatchProductID] = @fldBatchProductID"

            ' Open database connection
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection opens only after every name has passed the check, so a bad name
                ' costs no round trip. With no parameters at all, the SET list is empty, the
                ' statement is not valid SQL, and the server's error comes back wrapped as
                ' ApplicationException.
                cnConnection.Open()

                ' Create new SqlCommand object
                Using cmdUpdate As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmdUpdate.CommandTimeout = 30

                    ' Add parameters
                    cmdUpdate.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = lngfldBatchProductID
                    ' The key parameter is added by this method, so a caller passing its own
                    ' @fldBatchProductID would add that name twice and also put the key into the
                    ' SET list. AddRange places the caller's SqlParameter objects in this
                    ' command's collection. SqlClient refuses a parameter that already sits in
                    ' another command's collection.
                    cmdUpdate.Parameters.AddRange(aspParams)

                    ' Execute non-query command
                    cmdUpdate.ExecuteNonQuery()

                End Using    ' cmdUpdate

                ' Close database connection
                cnConnection.Close()

            End Using   ' cnConnection

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' The wrapped message includes the message of the inner exception, which may itself be
            ' the earlier '@' check.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Update: Error updating record in table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub

    '''<summary>Update record using given SqlConnection</summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                ByVal lngfldBatchProductID As Long, _
                ByVal lngfldBatchID As Long, _
                ByVal strfldProductCode As String, _
                ByVal decfldBatchProductQuantity As Decimal, _
                ByVal decfldBatchProductWeight As Decimal, _
                ByVal strfldBatchProductBatchNo As String, _
                ByVal dtfldBatchProductUsedBy As Date)
        ' Build SQL UPDATE statement
        Dim strSQL As String = "UPDATE [BatchProduct] SET [fldBatchID] = @fldBatchID, [fldProductCode] = @fldProductCode, [fldBatchProductQuantity] = @fldBatchProductQuantity, [fldBatchProductWeight] = @fldBatchProductWeight, [fldBatchProductBatchNo] = @fldBatchProductBatchNo, [fldBatchProductUsedBy] = @fldBatchProductUsedBy WHERE [fldBatchProductID] = @fldBatchProductID"

        ' This runs on the caller's connection, which must already be open, and neither opens nor
        ' closes it. While that connection has a pending SqlTransaction, SqlClient refuses a
        ' command that is not enlisted in it, so the transactional overloads are needed in that
        ' case.
        Try
            ' Create command
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdUpdate.CommandTimeout = 30

                ' Add parameters
                cmdUpdate.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = lngfldBatchProductID
                ' Values are bound exactly as in the overload that opens its own connection; only
                ' ownership of the connection differs.
                cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdUpdate.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = decfldBatchProductQuantity
                cmdUpdate.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = decfldBatchProductWeight
                cmdUpdate.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = strfldBatchProductBatchNo
                cmdUpdate.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = dtfldBatchProductUsedBy

                ' Execute non-query command
                cmdUpdate.ExecuteNonQuery()

            End Using    ' cmdUpdate

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' The caller's connection is left as it was; only the command is disposed.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Update: Error updating record in table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub    ' Update

    '''<summary>Update record using given SqlConnection</summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                ByVal drRow As clsDrBatchProduct)
        ' Build SQL UPDATE statement
        Dim strSQL As String = "UPDATE [BatchProduct] SET [fldBatchID] = @fldBatchID, [fldProductCode] = @fldProductCode, [fldBatchProductQuantity] = @fldBatchProductQuantity, [fldBatchProductWeight] = @fldBatchProductWeight, [fldBatchProductBatchNo] = @fldBatchProductBatchNo, [fldBatchProductUsedBy] = @fldBatchProductUsedBy WHERE [fldBatchProductID] = @fldBatchProductID"

        ' This row-based form runs on the caller's open connection. The row supplies both the key
        ' for the WHERE clause and all six new column values.
        Try
            ' Create command
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdUpdate.CommandTimeout = 30

                ' Add parameters
                cmdUpdate.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductID)
                ' Binding a DBNull held by the row sets that column to NULL.
                cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmdUpdate.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductQuantity)
                cmdUpdate.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductWeight)
                cmdUpdate.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductBatchNo)
                cmdUpdate.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchProductUsedBy)

                ' Execute non-query command
                cmdUpdate.ExecuteNonQuery()

            End Using    ' cmdUpdate

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Update: Error updating record in table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub    ' Update

    '''<summary>Update record using given SqlConnection</summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldBatchProductID As Long, ByVal ParamArray aspParams() As SqlParameter)
        ' This combines the dynamic SET list of the ParamArray form with a connection the caller
        ' owns and has opened. Name checking and the empty-list case behave as in the overload
        ' that opens its own connection.
        Dim aslFields As New List(Of String)
        Dim strSQL As String

        ' Form columns to update string
        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, "@fldBatchProductUsedBy" becomes "[fldBatchProductUsedBy] =
                ' @fldBatchProductUsedBy".
                aslFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Build SQL UPDATE statement
            strSQL = "UPDATE [BatchProduct] SET " & String.Join(", ", aslFields.ToArray()) & " WHERE [fldBatchProductID] = @fldBatchProductID"

            ' Create command
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdUpdate.CommandTimeout = 30

                ' Add parameters
                cmdUpdate.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = lngfldBatchProductID
                ' The caller's parameters join the key parameter on this command and keep whatever
                ' SqlDbType the caller gave them.
                cmdUpdate.Parameters.AddRange(aspParams)

                ' Execute non-query command
                cmdUpdate.ExecuteNonQuery()
            End Using    ' cmdUpdate

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' A failed name check reaches the caller wrapped twice.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Update: Error updating record in table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub

    '''<summary>Update record using given SqlConnection and SqlTransaction</summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngfldBatchProductID As Long, _
                ByVal lngfldBatchID As Long, _
                ByVal strfldProductCode As String, _
                ByVal decfldBatchProductQuantity As Decimal, _
                ByVal decfldBatchProductWeight As Decimal, _
                ByVal strfldBatchProductBatchNo As String, _
                ByVal dtfldBatchProductUsedBy As Date)
        ' Build SQL UPDATE statement
        Dim strSQL As String = "UPDATE [BatchProduct] SET [fldBatchID] = @fldBatchID, [fldProductCode] = @fldProductCode, [fldBatchProductQuantity] = @fldBatchProductQuantity, [fldBatchProductWeight] = @fldBatchProductWeight, [fldBatchProductBatchNo] = @fldBatchProductBatchNo, [fldBatchProductUsedBy] = @fldBatchProductUsedBy WHERE [fldBatchProductID] = @fldBatchProductID"

        ' The command is enlisted in stTransaction, which SqlClient requires to belong to
        ' scConnection. The change stays uncommitted until the caller commits, and is undone if
        ' the caller rolls back.
        Try
            ' Create command
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdUpdate.CommandTimeout = 30

                ' Add parameters
                cmdUpdate.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = lngfldBatchProductID
                ' Parameters are bound the same way as in the overloads without a transaction.
                cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdUpdate.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = decfldBatchProductQuantity
                cmdUpdate.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = decfldBatchProductWeight
                cmdUpdate.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = strfldBatchProductBatchNo
                cmdUpdate.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = dtfldBatchProductUsedBy

                ' Execute non-query command
                cmdUpdate.ExecuteNonQuery()

            End Using    ' cmdUpdate

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' The transaction is not rolled back here; that is left to the caller.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Update: Error updating record in table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub    ' Update

    '''<summary>Update record using given SqlConnection and SqlTransaction</summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal drRow As clsDrBatchProduct)
        ' Build SQL UPDATE statement
        Dim strSQL As String = "UPDATE [BatchProduct] SET [fldBatchID] = @fldBatchID, [fldProductCode] = @fldProductCode, [fldBatchProductQuantity] = @fldBatchProductQuantity, [fldBatchProductWeight] = @fldBatchProductWeight, [fldBatchProductBatchNo] = @fldBatchProductBatchNo, [fldBatchProductUsedBy] = @fldBatchProductUsedBy WHERE [fldBatchProductID] = @fldBatchProductID"

        ' This transactional row-based update pairs with InsertAutoKeys in the same transaction,
        ' because the key that method stored in the row is what this WHERE clause matches.
        Try
            ' Create command
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdUpdate.CommandTimeout = 30

                ' Add parameters
                cmdUpdate.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductID)
                ' Values come from the row as they stand, so any column changed in memory since
                ' the insert is sent here.
                cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmdUpdate.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductQuantity)
                cmdUpdate.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductWeight)
                cmdUpdate.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductBatchNo)
                cmdUpdate.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchProductUsedBy)

                ' Execute non-query command
                cmdUpdate.ExecuteNonQuery()

            End Using    ' cmdUpdate

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' The transaction stays open for the caller to roll back.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Update: Error updating record in table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub    ' Update

    '''<summary>Update record using given SqlConnection and SqlTransaction</summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchProductID As Long, ByVal ParamArray aspParams() As SqlParameter)
        ' This is the transactional form of the dynamic-column update. A failed name check throws
        ' before any command is sent, so nothing is added to the transaction.
        Dim aslFields As New List(Of String)
        Dim strSQL As String

        ' Form columns to update string
        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each entry maps one parameter to the column of the same name.
                aslFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Build SQL UPDATE statement
            strSQL = "UPDATE [BatchProduct] SET " & String.Join(", ", aslFields.ToArray()) & " WHERE [fldBatchProductID] = @fldBatchProductID"

            ' Create command
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30

                ' Add parameters
                cmdUpdate.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = lngfldBatchProductID
                ' The caller's parameters are enlisted in the same transaction as this command.
                cmdUpdate.Parameters.AddRange(aspParams)

                ' Execute non-query command
                cmdUpdate.ExecuteNonQuery()
            End Using    ' cmdUpdate

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.Update: Error updating record in table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try
    End Sub

    '''<summary>Fetch the first row of the table from the database.</summary>
    Friend Overloads Shared Function GetDataRow() As clsDrBatchProduct
        ' drRow stays Nothing when the table is empty, and that is what the caller receives in
        ' that case.
        Dim drRow As clsDrBatchProduct = Nothing

        ' Build SQL SELECT statement
        Dim strSQL As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

        ' The SELECT has no WHERE or ORDER BY, so Fill reads every row into memory. Which row
        ' counts as first is whatever order the server returns.
        Try
            ' Open database connection
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' This overload opens its own connection, so the read sees only committed data and
                ' none of a caller's pending transaction.
                cnConnection.Open()

                ' Create new SqlCommand object
                Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
                    ' The timeout is in seconds, the same 30-second limit as every other command
                    ' here.
                    cmdSelect.CommandTimeout = 30

                    ' Create new SqlDataAdapter object
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)

                        ' Create the datatable
                        Using dtResults As New clsDbBatchProduct.clsDtBatchProduct

                            ' Fill the datatable using the dataadapter
                            daAdapter.Fill(dtResults)

                            ' Take the first row, if any
                            If dtResults.Rows.Count > 0 Then
                                ' DirectCast relies on clsDtBatchProduct holding clsDrBatchProduct
                                ' rows. Otherwise an InvalidCastException is thrown and wrapped
                                ' below. The returned row keeps its reference to this table after
                                ' the Using blocks end.
                                drRow = DirectCast(dtResults.Rows(0), clsDrBatchProduct)
                            End If

                        End Using   ' dtResults

                    End Using    ' daAdapter

                End Using    ' cmdSelect

                ' Close database connection
                cnConnection.Close()

            End Using   ' cnConnection

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw

        Catch ex As Exception
            ' The error is wrapped with the original as InnerException, and nothing is returned.
            Throw New ApplicationException( _
                        "clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " & _
                        ex.Message, ex)
        End Try

        ' The return sits outside the Try, so a normal exit passes through every Using disposal
        ' before the row is handed back.
        Return drRow
    End Function    ' GetDataRow

End Class    ' clsDbBatchProduct
