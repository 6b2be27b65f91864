' Writes one new row to the [Processor] table through ADO.NET, in six routines that differ in
' three ways: whether the commands join a caller's SqlTransaction, whether fldProcessorID is left
' for the database to generate or supplied by the caller, and whether the values come from a
' clsDrProcessor row or from separate arguments. Each routine builds its own copy of the same
' parameterized INSERT, binds every value by name, and runs it on the caller's already open
' connection, which it never opens, closes or disposes. The generated-key routines then run SELECT
' @@Identity on that same connection and transaction, and either write the result back into the
' row or return it. Every failure except a thread abort is rethrown as ApplicationException, with
' the original kept as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProcessor

    ''' <summary>
    ''' Inserts the values held in drRow without a key, then copies the database-generated key back
    ''' into drRow's ID field. After a successful call the row carries the same ID as the stored
    ''' record. It takes no transaction, so it only works on a connection with no pending local
    ''' transaction; ADO.NET refuses to run a command whose Transaction is unset while one is
    ''' pending.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrProcessor)
        ' Both commands share one Try, so a failure in the insert or in the key read comes back as
        ' the same wrapped exception. If the insert succeeded and only the key read failed, the
        ' record is already stored but drRow's ID is unchanged.
        Try
            ' The ID column is left out of both lists so the database assigns it. The column list
            ' and the VALUES list must keep the same count and order, fourteen each, and a change
            ' to the table has to be repeated in all six routines, since each one holds its own
            ' copy of this statement.
            Dim strSQL As String = "INSERT INTO [Processor] (" & _
                    "[fldProcessorCode], " & _
                    "[fldProcessorName], " & _
                    "[fldProcessorAddress], " & _
                    "[fldProcessorCity], " & _
                    "[fldProcessorState], " & _
                    "[fldProcessorPostcode], " & _
                    "[fldProcessorTel], " & _
                    "[fldProcessorFax], " & _
                    "[fldProcessorEmail], " & _
                    "[fldProcessorWeb], " & _
                    "[fldProcessorABN], " & _
                    "[fldProcessorContact1], " & _
                    "[fldProcessorContact2], " & _
                    "[fldProcessorActive]" & _
                    ") VALUES (" & _
                    "@fldProcessorCode, " & _
                    "@fldProcessorName, " & _
                    "@fldProcessorAddress, " & _
                    "@fldProcessorCity, " & _
                    "@fldProcessorState, " & _
                    "@fldProcessorPostcode, " & _
                    "@fldProcessorTel, " & _
                    "@fldProcessorFax, " & _
                    "@fldProcessorEmail, " & _
                    "@fldProcessorWeb, " & _
                    "@fldProcessorABN, " & _
                    "@fldProcessorContact1, " & _
                    "@fldProcessorContact2, " & _
                    "@fldProcessorActive" & _
                    ")"

            ' The Using block disposes only the command. The connection stays open for the key
            ' query that follows, which must run on that same connection.
            Using insCommand As New SqlCommand(strSQL, scConnection)
                ' Timeout is in seconds; an insert that runs longer raises a SqlException, which
                ' the general Catch wraps.
                insCommand.CommandTimeout = 30
                ' Parameters are bound by name, so these Add calls need not follow the SQL order,
                ' but every @name in the SQL must be added exactly once. No size is given for
                ' VarChar, so ADO.NET sizes each parameter from its value, and a value longer than
                ' the column is normally rejected by the server. A DBNull value in the row is sent
                ' as SQL NULL.
                insCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorCode)
                insCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorName)
                insCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorAddress)
                insCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorCity)
                insCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorState)
                insCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorPostcode)
                insCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorTel)
                insCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorFax)
                insCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorEmail)
                insCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorWeb)
                insCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorABN)
                insCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorContact1)
                insCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorContact2)
                ' The active flag is sent as Bit, so True is stored as 1 and False as 0.
                insCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProcessorActive)

                ' The affected-row count is discarded; a constraint or type failure throws instead
                ' of returning zero.
                insCommand.ExecuteNonQuery()
            End Using

            ' get the autokey value allocated
            Using keyCommand As New SqlCommand("SELECT @@Identity", scConnection)
                ' @@Identity is the last identity value produced in this session. This query must
                ' therefore follow the insert on the same connection, with no other insert in
                ' between; on another connection it would not see this row's key.
                keyCommand.CommandTimeout = 30
                ' ExecuteScalar returns the single value as an Object, for @@Identity a numeric
                ' such as 42 boxed as Decimal. It is assigned as-is, so any conversion to the ID
                ' field's type is left to the row's Item setter.
                drRow.Item(FieldNamefldProcessorID) = keyCommand.ExecuteScalar()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are passed on untouched rather than being turned into
            ' ApplicationException. This clause must stay before the general Catch, which would
            ' otherwise take them first.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a SqlException for a constraint, a timeout or a closed
            ' connection, is wrapped. The method label and table name are put in front of the
            ' original message, and the original is kept as InnerException for callers that need
            ' the SQL error number.
            Throw New ApplicationException("clsDbProcessor.InsertAutoKeys: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts drRow exactly as it stands, including its ID field, with no transaction and nothing
    ''' read back. The caller must supply a key the table accepts. If fldProcessorID is the identity
    ''' column the generated-key routines rely on, the server rejects an explicit value unless
    ''' IDENTITY_INSERT is on for [Processor] in this session. A value already in use fails any
    ''' uniqueness constraint on the column.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrProcessor)
        Try
            ' Same statement as the generated-key form, with fldProcessorID added as the first
            ' column and the first parameter, giving fifteen of each.
            Dim strSQL As String = "INSERT INTO [Processor] (" & _
                    "[fldProcessorID], " & _
                    "[fldProcessorCode], " & _
                    "[fldProcessorName], " & _
                    "[fldProcessorAddress], " & _
                    "[fldProcessorCity], " & _
                    "[fldProcessorState], " & _
                    "[fldProcessorPostcode], " & _
                    "[fldProcessorTel], " & _
                    "[fldProcessorFax], " & _
                    "[fldProcessorEmail], " & _
                    "[fldProcessorWeb], " & _
                    "[fldProcessorABN], " & _
                    "[fldProcessorContact1], " & _
                    "[fldProcessorContact2], " & _
                    "[fldProcessorActive]" & _
                    ") VALUES (" & _
                    "@fldProcessorID, " & _
                    "@fldProcessorCode, " & _
                    "@fldProcessorName, " & _
                    "@fldProcessorAddress, " & _
                    "@fldProcessorCity, " & _
                    "@fldProcessorState, " & _
                    "@fldProcessorPostcode, " & _
                    "@fldProcessorTel, " & _
                    "@fldProcessorFax, " & _
                    "@fldProcessorEmail, " & _
                    "@fldProcessorWeb, " & _
                    "@fldProcessorABN, " & _
                    "@fldProcessorContact1, " & _
                    "@fldProcessorContact2, " & _
                    "@fldProcessorActive" & _
                    ")"


            Using insCommand As New SqlCommand(strSQL, scConnection)
                insCommand.CommandTimeout = 30
                ' The key is bound as BigInt, matching the Long used by the argument overloads.
                ' The row's value must be convertible to a 64-bit integer, or parameter conversion
                ' fails when the command executes.
                insCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProcessorID)
                insCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorCode)
                insCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorName)
                insCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorAddress)
                insCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorCity)
                insCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorState)
                insCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorPostcode)
                insCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorTel)
                insCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorFax)
                insCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorEmail)
                insCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorWeb)
                insCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorABN)
                insCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorContact1)
                insCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorContact2)
                insCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProcessorActive)

                ' No key query follows because the key was supplied; drRow is read but not
                ' changed.
                insCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures here are reported under the label clsDbProcessor.Insert, the same label the
            ' argument overloads use, so the message alone does not tell which of these routines
            ' raised it.
            Throw New ApplicationException("clsDbProcessor.Insert: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a record from separate field values inside the caller's transaction and returns the
    ''' key the database generated for it. stTransaction must belong to scConnection, and the new
    ''' record becomes permanent only when the caller commits. If the caller rolls back, the record
    ''' disappears but its identity value is not handed out again, so the returned number no longer
    ''' refers to any record.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                 ByVal strfldProcessorCode As String, _
                 ByVal strfldProcessorName As String, _
                 ByVal strfldProcessorAddress As String, _
                 ByVal strfldProcessorCity As String, _
                 ByVal strfldProcessorState As String, _
                 ByVal strfldProcessorPostcode As String, _
                 ByVal strfldProcessorTel As String, _
                 ByVal strfldProcessorFax As String, _
                 ByVal strfldProcessorEmail As String, _
                 ByVal strfldProcessorWeb As String, _
                 ByVal strfldProcessorABN As String, _
                 ByVal strfldProcessorContact1 As String, _
                 ByVal strfldProcessorContact2 As String, _
                 ByVal blnfldProcessorActive As Boolean _
            ) As Long
        Try
            Dim strSQL As String = "INSERT INTO [Processor] (" & _
                    "[fldProcessorCode], " & _
                    "[fldProcessorName], " & _
                    "[fldProcessorAddress], " & _
                    "[fldProcessorCity], " & _
                    "[fldProcessorState], " & _
                    "[fldProcessorPostcode], " & _
                    "[fldProcessorTel], " & _
                    "[fldProcessorFax], " & _
                    "[fldProcessorEmail], " & _
                    "[fldProcessorWeb], " & _
                    "[fldProcessorABN], " & _
                    "[fldProcessorContact1], " & _
                    "[fldProcessorContact2], " & _
                    "[fldProcessorActive]" & _
                    ") VALUES (" & _
                    "@fldProcessorCode, " & _
                    "@fldProcessorName, " & _
                    "@fldProcessorAddress, " & _
                    "@fldProcessorCity, " & _
                    "@fldProcessorState, " & _
                    "@fldProcessorPostcode, " & _
                    "@fldProcessorTel, " & _
                    "@fldProcessorFax, " & _
                    "@fldProcessorEmail, " & _
                    "@fldProcessorWeb, " & _
                    "@fldProcessorABN, " & _
                    "@fldProcessorContact1, " & _
                    "@fldProcessorContact2, " & _
                    "@fldProcessorActive" & _
                    ")"

            ' Passing stTransaction enlists the command in the caller's transaction; the key query
            ' below is enlisted the same way so that it sees this insert.
            Using insCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                insCommand.CommandTimeout = 30
                ' String arguments must not be Nothing, because a parameter whose Value is Nothing
                ' counts as not supplied and the server rejects the statement. An empty string is
                ' stored as an empty string, not as NULL.
                insCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = strfldProcessorCode
                insCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = strfldProcessorName
                insCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = strfldProcessorAddress
                insCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = strfldProcessorCity
                insCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = strfldProcessorState
                insCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = strfldProcessorPostcode
                insCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = strfldProcessorTel
                insCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = strfldProcessorFax
                insCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = strfldProcessorEmail
                insCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = strfldProcessorWeb
                insCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = strfldProcessorABN
                insCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = strfldProcessorContact1
                insCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = strfldProcessorContact2
                ' A Boolean argument can never be NULL, so this overload always stores 0 or 1 in
                ' the active flag.
                insCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = blnfldProcessorActive

                ' The command runs under the caller's transaction, so the new row stays locked
                ' until the caller commits or rolls back.
                insCommand.ExecuteNonQuery()
            End Using

            ' get the autokey value allocated
            Using keyCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                keyCommand.CommandTimeout = 30
                ' @@Identity comes back as Decimal, and CType narrows it, so an identity of 42
                ' yields 42L. If the query yields NULL instead, CType on DBNull throws
                ' InvalidCastException, which the general Catch wraps. Returning from inside Using
                ' still disposes the command.
                Return CType(keyCommand.ExecuteScalar(), Long)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This routine does not roll back on failure; it leaves the transaction to the caller,
            ' which decides whether to roll back.
            Throw New ApplicationException("clsDbProcessor.Insert: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a record from separate field values with an explicit key inside the caller's
    ''' transaction. It returns nothing because the caller already holds the key. The same key
    ''' conditions as InsertManualKeys apply, and the record becomes permanent only when the caller
    ''' commits.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProcessorID As Long, _
                 ByVal strfldProcessorCode As String, _
                 ByVal strfldProcessorName As String, _
                 ByVal strfldProcessorAddress As String, _
                 ByVal strfldProcessorCity As String, _
                 ByVal strfldProcessorState As String, _
                 ByVal strfldProcessorPostcode As String, _
                 ByVal strfldProcessorTel As String, _
                 ByVal strfldProcessorFax As String, _
                 ByVal strfldProcessorEmail As String, _
                 ByVal strfldProcessorWeb As String, _
                 ByVal strfldProcessorABN As String, _
                 ByVal strfldProcessorContact1 As String, _
                 ByVal strfldProcessorContact2 As String, _
                 ByVal blnfldProcessorActive As Boolean _
            )
        Try
            Dim strSQL As String = "INSERT INTO [Processor] (" & _
                    "[fldProcessorID], " & _
                    "[fldProcessorCode], " & _
                    "[fldProcessorName], " & _
                    "[fldProcessorAddress], " & _
                    "[fldProcessorCity], " & _
                    "[fldProcessorState], " & _
                    "[fldProcessorPostcode], " & _
                    "[fldProcessorTel], " & _
                    "[fldProcessorFax], " & _
                    "[fldProcessorEmail], " & _
                    "[fldProcessorWeb], " & _
                    "[fldProcessorABN], " & _
                    "[fldProcessorContact1], " & _
                    "[fldProcessorContact2], " & _
                    "[fldProcessorActive]" & _
                    ") VALUES (" & _
                    "@fldProcessorID, " & _
                    "@fldProcessorCode, " & _
                    "@fldProcessorName, " & _
                    "@fldProcessorAddress, " & _
                    "@fldProcessorCity, " & _
                    "@fldProcessorState, " & _
                    "@fldProcessorPostcode, " & _
                    "@fldProcessorTel, " & _
                    "@fldProcessorFax, " & _
                    "@fldProcessorEmail, " & _
                    "@fldProcessorWeb, " & _
                    "@fldProcessorABN, " & _
                    "@fldProcessorContact1, " & _
                    "@fldProcessorContact2, " & _
                    "@fldProcessorActive" & _
                    ")"


            Using insCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                insCommand.CommandTimeout = 30
                ' lngfldProcessorID is sent unchanged as a 64-bit value. Zero and negative values
                ' are not checked here; the table's own constraints decide whether they are
                ' accepted.
                insCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                insCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = strfldProcessorCode
                insCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = strfldProcessorName
                insCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = strfldProcessorAddress
                insCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = strfldProcessorCity
                insCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = strfldProcessorState
                insCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = strfldProcessorPostcode
                insCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = strfldProcessorTel
                insCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = strfldProcessorFax
                insCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = strfldProcessorEmail
                insCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = strfldProcessorWeb
                insCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = strfldProcessorABN
                insCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = strfldProcessorContact1
                insCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = strfldProcessorContact2
                insCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = blnfldProcessorActive

                ' Server errors, such as a clash with an existing key, surface here as
                ' SqlException and are wrapped below.
                insCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Insert: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional counterpart of the first InsertAutoKeys: inserts drRow without its key and
    ''' writes the generated key back into drRow, with both commands enlisted in stTransaction. The
    ''' key is written into drRow before the caller commits. A later rollback therefore leaves drRow
    ''' holding an ID that no stored record has.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrProcessor)
        Try
            Dim strSQL As String = "INSERT INTO [Processor] (" & _
                    "[fldProcessorCode], " & _
                    "[fldProcessorName], " & _
                    "[fldProcessorAddress], " & _
                    "[fldProcessorCity], " & _
                    "[fldProcessorState], " & _
                    "[fldProcessorPostcode], " & _
                    "[fldProcessorTel], " & _
                    "[fldProcessorFax], " & _
                    "[fldProcessorEmail], " & _
                    "[fldProcessorWeb], " & _
                    "[fldProcessorABN], " & _
                    "[fldProcessorContact1], " & _
                    "[fldProcessorContact2], " & _
                    "[fldProcessorActive]" & _
                    ") VALUES (" & _
                    "@fldProcessorCode, " & _
                    "@fldProcessorName, " & _
                    "@fldProcessorAddress, " & _
                    "@fldProcessorCity, " & _
                    "@fldProcessorState, " & _
                    "@fldProcessorPostcode, " & _
                    "@fldProcessorTel, " & _
                    "@fldProcessorFax, " & _
                    "@fldProcessorEmail, " & _
                    "@fldProcessorWeb, " & _
                    "@fldProcessorABN, " & _
                    "@fldProcessorContact1, " & _
                    "@fldProcessorContact2, " & _
                    "@fldProcessorActive" & _
                    ")"

            ' Binding is identical to the non-transactional form; only the transaction argument on
            ' the command differs.
            Using insCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                insCommand.CommandTimeout = 30
                insCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorCode)
                insCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorName)
                insCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorAddress)
                insCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorCity)
                insCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorState)
                insCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorPostcode)
                insCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorTel)
                insCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorFax)
                insCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorEmail)
                insCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorWeb)
                insCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorABN)
                insCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorContact1)
                insCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorContact2)
                insCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProcessorActive)

                insCommand.ExecuteNonQuery()
            End Using

            ' get the autokey value allocated
            Using keyCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                keyCommand.CommandTimeout = 30
                ' The generated key goes into drRow inside the open transaction, before any
                ' commit, for the rollback reason given above.
                drRow.Item(FieldNamefldProcessorID) = keyCommand.ExecuteScalar()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The transaction is left for the caller to commit or roll back. drRow's ID is only
            ' updated if both commands succeed.
            Throw New ApplicationException("clsDbProcessor.InsertAutoKeys: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional counterpart of the first InsertManualKeys: inserts drRow, including its ID
    ''' field, within stTransaction and reads nothing back. The key must meet the same conditions as
    ''' in the non-transactional form.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrProcessor)
        Try
            Dim strSQL As String = "INSERT INTO [Processor] (" & _
                    "[fldProcessorID], " & _
                    "[fldProcessorCode], " & _
                    "[fldProcessorName], " & _
                    "[fldProcessorAddress], " & _
                    "[fldProcessorCity], " & _
                    "[fldProcessorState], " & _
                    "[fldProcessorPostcode], " & _
                    "[fldProcessorTel], " & _
                    "[fldProcessorFax], " & _
                    "[fldProcessorEmail], " & _
                    "[fldProcessorWeb], " & _
                    "[fldProcessorABN], " & _
                    "[fldProcessorContact1], " & _
                    "[fldProcessorContact2], " & _
                    "[fldProcessorActive]" & _
                    ") VALUES (" & _
                    "@fldProcessorID, " & _
                    "@fldProcessorCode, " & _
                    "@fldProcessorName, " & _
                    "@fldProcessorAddress, " & _
                    "@fldProcessorCity, " & _
                    "@fldProcessorState, " & _
                    "@fldProcessorPostcode, " & _
                    "@fldProcessorTel, " & _
                    "@fldProcessorFax, " & _
                    "@fldProcessorEmail, " & _
                    "@fldProcessorWeb, " & _
                    "@fldProcessorABN, " & _
                    "@fldProcessorContact1, " & _
                    "@fldProcessorContact2, " & _
                    "@fldProcessorActive" & _
                    ")"

            Using insCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                insCommand.CommandTimeout = 30
                ' The key is read from the row, so the row's ID field must already be filled in. A
                ' DBNull there is sent as NULL, which the server refuses if the column does not
                ' allow nulls.
                insCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProcessorID)
                insCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorCode)
                insCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorName)
                insCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorAddress)
                insCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorCity)
                insCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorState)
                insCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorPostcode)
                insCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorTel)
                insCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorFax)
                insCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorEmail)
                insCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorWeb)
                insCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorABN)
                insCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorContact1)
                insCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProcessorContact2)
                insCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProcessorActive)

                ' drRow is left unchanged; once the caller commits, its values match the stored
                ' record.
                insCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Callers that catch SqlException directly will not see it here; they must look at the
            ' InnerException of the ApplicationException instead.
            Throw New ApplicationException("clsDbProcessor.Insert: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Sub

End Class
