' Writes rows of the FreshStock table through parameterized INSERT and UPDATE commands, wrapping
' any failure in an ApplicationException that carries the method name. The three insert methods
' all run inside a transaction the caller has started. InsertAutoKeys leaves the key to the
' database and writes the generated ID back into the row object. The Update overloads come in
' three groups: those that open their own connection from Connection.PcsConnectionString, those
' that use a connection the caller has opened, and those that use the caller's connection and
' transaction. Each group takes values as typed arguments, as a clsDrFreshStock row read through
' the class's FieldName constants, or as a key plus SqlParameters that name the columns to change.
' No state is shared between calls, and every command is created and disposed inside the method.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbFreshStock

    '== Class Data ==========================================================================================================

    '== Insert Methods ======================================================================================================

    '= insert ===============================================================================================================

    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
        ByVal lngfldFreshStockID As Long, ByVal decfldFreshStockQuantity As Decimal, ByVal dtfldFreshStockDateTime As Date,
        ByVal shtfldOperatorCode As Short, ByVal blnfldFreshStockState As Boolean, ByVal strfldFreshStockBarcode As String,
        ByVal lngfldFreshStockTypeID As Long, ByVal strfldProductCode As String)

        ' Inserts one row with a caller-chosen fldFreshStockID inside the caller's transaction;
        ' the caller owns opening the connection and committing or rolling back, so nothing here
        ' is durable until that commit.
        Try

            ' The column list and the VALUES list must stay in the same order; placeholders are
            ' bound by name below, so a new column needs an entry in both lists and a matching
            ' Parameters.Add.
            Const strSQLCmd As String = "INSERT INTO [FreshStock] " _
                & "([fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], " _
                & "[fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode]) " _
                & "VALUES (@fldFreshStockID, @fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, " _
                & "@fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"

            ' The transaction has to be passed because SqlClient refuses to run a command whose
            ' Transaction is unset on a connection that has a pending local transaction.
            Using cmCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)

                ' Thirty seconds equals SqlCommand's default; it is set explicitly so each
                ' statement's limit is visible where it runs.
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = lngfldFreshStockID
                ' Money keeps four decimal places, so a quantity of 1.23456 is stored as 1.2346; a
                ' Decimal outside the money range fails when the command executes.
                cmCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = decfldFreshStockQuantity
                ' SQL datetime has a narrower range than Date, so Date.MinValue is rejected; it
                ' also rounds to steps of about 3 ms, so a time ending in .001 seconds is stored
                ' as .000.
                cmCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = dtfldFreshStockDateTime
                ' Short matches smallint exactly (-32768 to 32767), so no range check is needed
                ' for the operator code.
                cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = blnfldFreshStockState
                ' No size is given, so SqlClient takes the size from the string's length; a
                ' Nothing string leaves the parameter without a value, which SQL Server reports as
                ' a parameter not supplied, and that reaches the caller wrapped below.
                cmCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = strfldFreshStockBarcode
                cmCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' The affected-row count is discarded; a failed insert shows up only as an
                ' exception.
                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Rethrown unchanged so that an aborting thread is not turned into an
            ' ApplicationException by the broader Catch; that Catch must stay after this one
            ' because VB tests Catch clauses in order.
            Throw

        Catch Ex As Exception

            ' Any other failure, such as a SqlException from a constraint or a value conversion,
            ' is wrapped with the method name and message, and the original stays reachable as
            ' InnerException.
            Throw New ApplicationException("clsDbFreshStock.Insert: Error inserting record to table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

    '= insert auto keys =====================================================================================================

    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbFreshStock.clsDrFreshStock)

        ' Inserts a row from a clsDrFreshStock and leaves fldFreshStockID to the database, so the
        ' key is left out of both lists; the generated key is then written back into drRow.
        Const strSQLCmd As String = "INSERT INTO [FreshStock] " _
            & "([fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], " _
            & "[fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode]) " _
            & "VALUES (@fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, " _
            & "@fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"

        Try

            Using cmCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' Row values are passed as Object and converted to each SqlDbType only at
                ' execution, so a DBNull field is sent as SQL NULL and a value that cannot convert
                ' fails at ExecuteNonQuery.
                cmCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldFreshStockQuantity)
                cmCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldFreshStockDateTime)
                cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                cmCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockState)
                cmCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockBarcode)
                cmCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmCommand.ExecuteNonQuery()
            End Using

            ' This must run after the INSERT on the same connection and transaction: @@Identity
            ' returns the last identity value generated in this session, and the transaction must
            ' be set because the connection has one pending.
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' ExecuteScalar returns @@Identity as a numeric (Decimal) value stored into the
                ' row as Object; if the caller later rolls back, drRow still holds an ID that was
                ' never committed.
                drRow(FieldNamefldFreshStockID) = cmCommand.ExecuteScalar
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbFreshStock.InsertAutoKeys: Error inserting record to table ""FreshStock"": " & Ex.Message, Ex)
        End Try

    End Sub

    '= insert manual keys ===================================================================================================

    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbFreshStock.clsDrFreshStock)

        ' Works like Insert but reads every value, including the caller-chosen fldFreshStockID,
        ' from drRow, which is only read here and never written.
        Const strSQLCmd As String = "INSERT INTO [FreshStock] " _
            & "([fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], " _
            & "[fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode]) " _
            & "VALUES (@fldFreshStockID, @fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, " _
            & "@fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"

        Try

            Using cmCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30
                ' Nothing on this path generates the key, so drRow must already hold the ID to
                ' insert.
                cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockID)
                cmCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldFreshStockQuantity)
                cmCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldFreshStockDateTime)
                cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                cmCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockState)
                cmCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockBarcode)
                cmCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbFreshStock.Insert: Error inserting record to table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

   '== Update Methods ======================================================================================================

    Friend Shared Sub Update(ByVal lngfldFreshStockID As Long, ByVal decfldFreshStockQuantity As Decimal,
        ByVal dtfldFreshStockDateTime As Date, ByVal shtfldOperatorCode As Short, ByVal blnfldFreshStockState As Boolean,
        ByVal strfldFreshStockBarcode As String, ByVal lngfldFreshStockTypeID As Long, ByVal strfldProductCode As String)

        ' Opens its own pooled connection, so this update commits by itself and cannot join a
        ' caller's transaction; the scConnection and stTransaction overloads below are for that
        ' case.
        Try

            ' Every non-key column is overwritten, so callers must pass current values for the
            ' fields they do not mean to change; fldFreshStockID only selects the row.
            Const strSQLCmd As String = "UPDATE [FreshStock] SET " _
                & "[fldFreshStockQuantity] = @fldFreshStockQuantity, " _
                & "[fldFreshStockDateTime] = @fldFreshStockDateTime, " _
                & "[fldOperatorCode] = @fldOperatorCode, " _
                & "[fldFreshStockState] = @fldFreshStockState, " _
                & "[fldFreshStockBarcode] = @fldFreshStockBarcode, " _
                & "[fldFreshStockTypeID] = @fldFreshStockTypeID, " _
                & "[fldProductCode] = @fldProductCode " _
                & "WHERE [fldFreshStockID] = @fldFreshStockID"

            ' The Using disposes the connection even when ExecuteNonQuery throws, so the explicit
            ' Close below runs only on success.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Opening happens inside the Try, so a bad connection string or an unreachable
                ' server is wrapped like a command error.
                scConnection.Open()

                Using cmCommand As New SqlCommand(strSQLCmd, scConnection)

                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = lngfldFreshStockID
                    cmCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = decfldFreshStockQuantity
                    cmCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = dtfldFreshStockDateTime
                    cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    cmCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = blnfldFreshStockState
                    cmCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = strfldFreshStockBarcode
                    cmCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' If no row has this ID, zero rows are affected, and because the count is
                    ' discarded the call still returns normally.
                    cmCommand.ExecuteNonQuery()

                End Using

                ' Close returns the connection to the pool; Dispose at End Using would also do so.
                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbFreshStock.Update: Error updating record in table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Whole-row update on its own connection, with every value taken from drRow; DBNull fields
    ''' become SQL NULL, and the row is matched on the ID that drRow holds.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbFreshStock.clsDrFreshStock)

        Try

            Const strSQLCmd As String = "UPDATE [FreshStock] SET " _
                & "[fldFreshStockQuantity] = @fldFreshStockQuantity, " _
                & "[fldFreshStockDateTime] = @fldFreshStockDateTime, " _
                & "[fldOperatorCode] = @fldOperatorCode, " _
                & "[fldFreshStockState] = @fldFreshStockState, " _
                & "[fldFreshStockBarcode] = @fldFreshStockBarcode, " _
                & "[fldFreshStockTypeID] = @fldFreshStockTypeID, " _
                & "[fldProductCode] = @fldProductCode " _
                & "WHERE [fldFreshStockID] = @fldFreshStockID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Each call opens and releases a pooled connection, so a loop over many rows pays
                ' that cost per row; the overloads that take a caller's connection avoid it.
                scConnection.Open()

                Using cmCommand As New SqlCommand(strSQLCmd, scConnection)

                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockID)
                    cmCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldFreshStockQuantity)
                    cmCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldFreshStockDateTime)
                    cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    cmCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockState)
                    cmCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockBarcode)
                    cmCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    cmCommand.ExecuteNonQuery()

                End Using

                ' Reached only when the update succeeded; on failure the Using still closes the
                ' connection.
                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbFreshStock.Update: Error updating record in table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Partial update on its own connection that sets only the columns named by aspParams; each
    ''' parameter name without its '@' must match a FreshStock column exactly, because it becomes
    ''' the column name in the SQL text.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldFreshStockID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Enclose column name in square brackets and add equal sign and parameter name. 
            Dim strUpdates As New List(Of String)
            ' Names are checked before any connection is opened; the ApplicationException thrown
            ' for a bad name is caught by the outer Catch and wrapped again with the Update
            ' prefix.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' TrimStart removes the leading '@', so "@fldOperatorCode" becomes
                ' "[fldOperatorCode] = @fldOperatorCode".
                strUpdates.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            ' Build sql command.
            Dim strSQLCmd As String = "UPDATE [FreshStock] SET " & String.Join(", ", strUpdates.ToArray) & " WHERE [fldFreshStockID] = @fldFreshStockID"

            ' For parameters @fldFreshStockQuantity and @fldOperatorCode the text reads SET
            ' [fldFreshStockQuantity] = @fldFreshStockQuantity, [fldOperatorCode] =
            ' @fldOperatorCode WHERE [fldFreshStockID] = @fldFreshStockID; with no parameters SET
            ' is followed by nothing and the server rejects the syntax, which is wrapped like any
            ' other error.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSQLCmd, scConnection)

                    cmCommand.CommandTimeout = 30
                    ' The key is bound from lngfldFreshStockID before the caller's parameters are
                    ' added; a SqlParameter can belong to only one SqlParameterCollection, so the
                    ' same parameter objects cannot be passed to a second call.
                    cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = lngfldFreshStockID

                    ' Add parans to command.
                    cmCommand.Parameters.AddRange(aspParams)

                    cmCommand.ExecuteNonQuery()
                End Using
                ' Runs only on success, as in the other self-connecting overloads.
                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbFreshStock.Update: Error updating record in table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Whole-row update on a connection the caller has already opened and still owns; it is neither
    ''' opened nor closed here, and it must have no pending local transaction, since the command
    ''' carries none.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldFreshStockID As Long, ByVal decfldFreshStockQuantity As Decimal,
        ByVal dtfldFreshStockDateTime As Date, ByVal shtfldOperatorCode As Short, ByVal blnfldFreshStockState As Boolean,
        ByVal strfldFreshStockBarcode As String, ByVal lngfldFreshStockTypeID As Long, ByVal strfldProductCode As String)

        Try

            Const strSQLCmd As String = "UPDATE [FreshStock] SET " _
                & "[fldFreshStockQuantity] = @fldFreshStockQuantity, " _
                & "[fldFreshStockDateTime] = @fldFreshStockDateTime, " _
                & "[fldOperatorCode] = @fldOperatorCode, " _
                & "[fldFreshStockState] = @fldFreshStockState, " _
                & "[fldFreshStockBarcode] = @fldFreshStockBarcode, " _
                & "[fldFreshStockTypeID] = @fldFreshStockTypeID, " _
                & "[fldProductCode] = @fldProductCode " _
                & "WHERE [fldFreshStockID] = @fldFreshStockID"

                Using cmCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' Runs with no transaction, so on success this change is committed at once,
                    ' apart from any other work the caller does on the connection.
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = lngfldFreshStockID
                    cmCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = decfldFreshStockQuantity
                    cmCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = dtfldFreshStockDateTime
                    cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    cmCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = blnfldFreshStockState
                    cmCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = strfldFreshStockBarcode
                    cmCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmCommand.ExecuteNonQuery()

                End Using


        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbFreshStock.Update: Error updating record in table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same whole-row update on the caller's open connection, with values taken from drRow as
    ''' Object; the connection stays open when the method returns.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbFreshStock.clsDrFreshStock)

        Try

            Const strSQLCmd As String = "UPDATE [FreshStock] SET " _
                & "[fldFreshStockQuantity] = @fldFreshStockQuantity, " _
                & "[fldFreshStockDateTime] = @fldFreshStockDateTime, " _
                & "[fldOperatorCode] = @fldOperatorCode, " _
                & "[fldFreshStockState] = @fldFreshStockState, " _
                & "[fldFreshStockBarcode] = @fldFreshStockBarcode, " _
                & "[fldFreshStockTypeID] = @fldFreshStockTypeID, " _
                & "[fldProductCode] = @fldProductCode " _
                & "WHERE [fldFreshStockID] = @fldFreshStockID"

                Using cmCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' A row value that cannot convert to its SqlDbType fails only at
                    ' ExecuteNonQuery, and the failure is wrapped below.
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockID)
                    cmCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldFreshStockQuantity)
                    cmCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldFreshStockDateTime)
                    cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    cmCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockState)
                    cmCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockBarcode)
                    cmCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                    cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    cmCommand.ExecuteNonQuery()

                End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbFreshStock.Update: Error updating record in table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Partial update on the caller's open connection; the SET list is built from aspParams in the
    ''' same way as the self-connecting version, and the same name rules apply.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldFreshStockID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Enclose column name in square brackets and add equal sign and parameter name. 
            Dim strUpdates As New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' A name without the '@' is rejected here, before any SQL is sent.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                strUpdates.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            ' Build sql command.
            Dim strSQLCmd As String = "UPDATE [FreshStock] SET " & String.Join(", ", strUpdates.ToArray) & " WHERE [fldFreshStockID] = @fldFreshStockID"

                ' The command has no transaction, so the caller's connection must not have one
                ' pending.
                Using cmCommand As New SqlCommand(strSQLCmd, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = lngfldFreshStockID

                    ' Add parans to command.
                    cmCommand.Parameters.AddRange(aspParams)

                    ' When nothing matches, zero rows are affected and no error is raised.
                    cmCommand.ExecuteNonQuery()
                End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbFreshStock.Update: Error updating record in table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

    '== Update Methods ======================================================================================================

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldFreshStockID As Long, ByVal decfldFreshStockQuantity As Decimal,
        ByVal dtfldFreshStockDateTime As Date, ByVal shtfldOperatorCode As Short, ByVal blnfldFreshStockState As Boolean,
        ByVal strfldFreshStockBarcode As String, ByVal lngfldFreshStockTypeID As Long, ByVal strfldProductCode As String)

        ' Whole-row update inside the caller's transaction, so it commits or rolls back together
        ' with other statements on that transaction, such as an earlier Insert.
        Try

            Const strSQLCmd As String = "UPDATE [FreshStock] SET " _
                & "[fldFreshStockQuantity] = @fldFreshStockQuantity, " _
                & "[fldFreshStockDateTime] = @fldFreshStockDateTime, " _
                & "[fldOperatorCode] = @fldOperatorCode, " _
                & "[fldFreshStockState] = @fldFreshStockState, " _
                & "[fldFreshStockBarcode] = @fldFreshStockBarcode, " _
                & "[fldFreshStockTypeID] = @fldFreshStockTypeID, " _
                & "[fldProductCode] = @fldProductCode " _
                & "WHERE [fldFreshStockID] = @fldFreshStockID"

            ' Both connection and transaction come from the caller, who must keep them open until
            ' commit or rollback; this method disposes only the command.
            Using cmCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = lngfldFreshStockID
                cmCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = decfldFreshStockQuantity
                cmCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = dtfldFreshStockDateTime
                cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = blnfldFreshStockState
                cmCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = strfldFreshStockBarcode
                cmCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbFreshStock.Update: Error updating record in table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transactional update taking values from drRow; after InsertAutoKeys has written the
    ''' generated ID back, the same row object can be updated here before the transaction is
    ''' committed.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbFreshStock.clsDrFreshStock)

        Try

            Const strSQLCmd As String = "UPDATE [FreshStock] SET " _
                & "[fldFreshStockQuantity] = @fldFreshStockQuantity, " _
                & "[fldFreshStockDateTime] = @fldFreshStockDateTime, " _
                & "[fldOperatorCode] = @fldOperatorCode, " _
                & "[fldFreshStockState] = @fldFreshStockState, " _
                & "[fldFreshStockBarcode] = @fldFreshStockBarcode, " _
                & "[fldFreshStockTypeID] = @fldFreshStockTypeID, " _
                & "[fldProductCode] = @fldProductCode " _
                & "WHERE [fldFreshStockID] = @fldFreshStockID"

            Using cmCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30
                ' The row is matched on drRow's ID, so drRow must already hold a committed or
                ' in-transaction key.
                cmCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockID)
                cmCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldFreshStockQuantity)
                cmCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldFreshStockDateTime)
                cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                cmCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockState)
                cmCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockBarcode)
                cmCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                ' A failure here leaves the transaction open for the caller to roll back; the
                ' method does not roll back on its own.
                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbFreshStock.Update: Error updating record in table ""FreshStock"": " & Ex.Message, Ex)

        End Try

    End Sub

End Class
