' Writes one row to the Batch table through parameterized INSERT statements on a connection that
' the caller supplies and keeps open. The overloads differ on two points: whether fldBatchID is
' supplied or left to the database, and whether values come from separate arguments or from a
' clsDrBatch row. The auto-key variants follow the insert with SELECT @@Identity on the same
' connection. They either write the new key back into the row or return it. Every method wraps
' failures in an ApplicationException carrying the method name, except ThreadAbortException, which
' passes through unchanged.
Partial Friend NotInheritable Class clsDbBatch

    '''<summary>
    ''' Insert batch record to table with field values
    '''</summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngfldBatchID As Long, _
        ByVal lngfldBatchNo As Long, _
        ByVal dtfldBatchDate As Date, _
        ByVal strfldBatchDescription As String, _
        ByVal strfldBatchComment As String, _
        ByVal blnfldBatchService As Boolean, _
        ByVal shtfldSpecieCode As Short, _
        ByVal intfldBatchCount As Integer, _
        ByVal decfldBatchWeight As Decimal, _
        ByVal blnfldBatchProcessed As Boolean, _
        ByVal decfldBatchFreight As Decimal, _
        ByVal lngfldBatchLocationID As Long?, _
        ByVal intfldBatchColour As Integer?, _
        ByVal blnfldBatchActive As Boolean?, _
        ByVal strfldBatchOperator As String, _
        ByVal decfldBatchOverheads As Decimal? _
        )


        Try
            ' The column list includes fldBatchID, so the caller provides the key. Each @name in
            ' VALUES must match one Parameters.Add below, or the server reports an undeclared or
            ' unsupplied parameter.
            Const strProc As String = "INSERT INTO [Batch] ([fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads]) VALUES (@fldBatchID, @fldBatchNo, @fldBatchDate, @fldBatchDescription, @fldBatchComment, @fldBatchService, @fldSpecieCode, @fldBatchCount, @fldBatchWeight, @fldBatchProcessed, @fldBatchFreight, @fldBatchLocationID, @fldBatchColour, @fldBatchActive, @fldBatchOperator, @fldBatchOverheads)"

            ' Using disposes only the command; the connection belongs to the caller and must
            ' already be open. No transaction is attached, so this overload cannot be used while
            ' the connection has a pending local transaction, because SqlClient rejects commands
            ' whose Transaction is unset in that state.
            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                ' The timeout is in seconds; if the server exceeds it, the resulting SqlException
                ' is wrapped by the general handler below.
                scCommand.CommandTimeout = 30

                ' Each parameter has an explicit SqlDbType, so the server type does not depend on
                ' the .NET type of the value; VarChar sizes are left unset and taken from the
                ' string length.
                scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                scCommand.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = lngfldBatchNo
                scCommand.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = dtfldBatchDate
                ' Description and comment get no Nothing-to-DBNull substitution, unlike the
                ' optional operator column, so callers are expected to pass actual strings here.
                scCommand.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = strfldBatchDescription
                scCommand.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = strfldBatchComment
                scCommand.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = blnfldBatchService
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                scCommand.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = intfldBatchCount
                ' Weight is sent as Money, which has four decimal places, while freight uses
                ' Decimal, whose precision and scale SqlClient infers from the value since none
                ' are set.
                scCommand.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = decfldBatchWeight
                scCommand.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = blnfldBatchProcessed
                scCommand.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = decfldBatchFreight
                ' A parameter whose Value is Nothing counts as not supplied and makes the
                ' statement fail, so an empty nullable is swapped for DBNull.Value, which stores
                ' SQL NULL. For example, Nothing writes NULL and 7 writes 7.
                If lngfldBatchLocationID Is Nothing Then
                    scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    ' When the nullable has a value, it is boxed as that Long, so the column
                    ' receives the plain number.
                    scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
                End If
                If intfldBatchColour Is Nothing Then
                    scCommand.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = intfldBatchColour
                End If
                If blnfldBatchActive Is Nothing Then
                    scCommand.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = blnfldBatchActive
                End If
                ' The operator is a String rather than a nullable value type, but the same rule
                ' holds: only Nothing becomes NULL, and an empty string is stored as an empty
                ' string.
                If strfldBatchOperator Is Nothing Then
                    scCommand.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = strfldBatchOperator
                End If
                ' Overheads follows the same pattern as the other optional columns, so omitting it
                ' leaves the column NULL rather than zero.
                If decfldBatchOverheads Is Nothing Then
                    scCommand.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = decfldBatchOverheads
                End If

                ' The affected-row count is ignored; a duplicate key or constraint violation
                ' raises a SqlException, which the general handler below wraps.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' The abort is rethrown as is so callers see ThreadAbortException itself rather than a
            ' wrapped ApplicationException from the handler below.
            Throw
        Catch Ex As Exception
            ' The inner exception is kept so the original SqlException and its stack remain
            ' available, while the message adds the method and table for context.
            Throw New ApplicationException("clsDbBatch.Insert: Error inserting record to table ""Batch"": " & Ex.Message, Ex)
        End Try

    End Sub

    '''<summary>
    ''' Insert batch record to table with auto identity keys returned to calling environment via dataadapter inserted row
    '''</summary>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsDrBatch _
        )

        Try
            ' fldBatchID is left out of both lists, so the database generates the key; it is read
            ' back after the insert.
            Const strProc As String = "INSERT INTO [Batch] ([fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads]) VALUES (@fldBatchNo, @fldBatchDate, @fldBatchDescription, @fldBatchComment, @fldBatchService, @fldSpecieCode, @fldBatchCount, @fldBatchWeight, @fldBatchProcessed, @fldBatchFreight, @fldBatchLocationID, @fldBatchColour, @fldBatchActive, @fldBatchOperator, @fldBatchOverheads)"

            ' The command has no transaction, so the same open-connection and
            ' no-pending-transaction requirements apply as for the first overload.
            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 30

                ' Values are read from the row by field-name constants and passed on unchanged.
                ' There is no Nothing-to-DBNull branching, so whatever the row yields for an empty
                ' column is what gets sent.
                scCommand.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchNo)
                scCommand.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchDate)
                scCommand.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchDescription)
                scCommand.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchComment)
                scCommand.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = drRow(FieldNamefldBatchService)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                scCommand.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = drRow(FieldNamefldBatchCount)
                scCommand.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchWeight)
                scCommand.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProcessed)
                scCommand.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchFreight)
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchLocationID)
                scCommand.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = drRow(FieldNamefldBatchColour)
                scCommand.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchActive)
                scCommand.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchOperator)
                scCommand.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchOverheads)

                ' The insert must finish before the identity query runs, because @@Identity
                ' reports the last identity value generated on this connection.
                scCommand.ExecuteNonQuery()
            End Using

            'Get the last inserted Identity value and insert to dataadapter table field
            Using scIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                scIdentity.CommandTimeout = 30
                ' Writing the key back into the row lets the caller's row hold the
                ' database-assigned ID. For example, if the server assigns 1042, the row's
                ' fldBatchID becomes 1042. ExecuteScalar returns the value as an Object, and any
                ' conversion to the column type is left to the row.
                drRow(FieldNamefldBatchID) = scIdentity.ExecuteScalar
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' The abort passes straight through here too, before the general handler can wrap it.
            Throw
        Catch Ex As Exception
            ' If the insert fails, the identity query never runs, so the row's key field is left
            ' as it was.
            Throw New ApplicationException("clsDbBatch.InsertAutoKeys: Error inserting record to table ""Batch"": " & Ex.Message, Ex)
        End Try

    End Sub

    '''<summary>
    ''' Insert batch record to table with dataadapter inserted row field values
    '''</summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsDrBatch _
        )

        Try
            ' The key column is included, so the row must already hold the fldBatchID value to
            ' store; it is taken from the row, not generated.
            Const strProc As String = "INSERT INTO [Batch] ([fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads]) VALUES (@fldBatchID, @fldBatchNo, @fldBatchDate, @fldBatchDescription, @fldBatchComment, @fldBatchService, @fldSpecieCode, @fldBatchCount, @fldBatchWeight, @fldBatchProcessed, @fldBatchFreight, @fldBatchLocationID, @fldBatchColour, @fldBatchActive, @fldBatchOperator, @fldBatchOverheads)"
            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 30

                ' The key is read from the row like every other field, so a key that already
                ' exists in the table fails the insert with a SqlException.
                scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                scCommand.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchNo)
                scCommand.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchDate)
                scCommand.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchDescription)
                scCommand.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchComment)
                scCommand.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = drRow(FieldNamefldBatchService)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                scCommand.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = drRow(FieldNamefldBatchCount)
                scCommand.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchWeight)
                scCommand.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProcessed)
                scCommand.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchFreight)
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchLocationID)
                scCommand.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = drRow(FieldNamefldBatchColour)
                scCommand.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchActive)
                scCommand.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchOperator)
                scCommand.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchOverheads)

                ' Nothing is written back into the row, since the key the row supplied is the key
                ' that was stored.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Failures are wrapped like the others, with the original exception kept as the inner
            ' exception.
            Throw New ApplicationException("clsDbBatch.Insert: Error inserting record to table ""Batch"": " & Ex.Message, Ex)
        End Try

    End Sub

    '''<summary>
    ''' Insert batch record to table with transactions and field values
    '''</summary>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlClient.SqlConnection,
        ByVal stTransaction As SqlClient.SqlTransaction,
        ByVal lngfldBatchNo As Long, _
        ByVal dtfldBatchDate As Date, _
        ByVal strfldBatchDescription As String, _
        ByVal strfldBatchComment As String, _
        ByVal blnfldBatchService As Boolean, _
        ByVal shtfldSpecieCode As Short, _
        ByVal intfldBatchCount As Integer, _
        ByVal decfldBatchWeight As Decimal, _
        ByVal blnfldBatchProcessed As Boolean, _
        ByVal decfldBatchFreight As Decimal, _
        ByVal lngfldBatchLocationID As Long?, _
        ByVal intfldBatchColour As Integer?, _
        ByVal blnfldBatchActive As Boolean?, _
        ByVal strfldBatchOperator As String, _
        ByVal decfldBatchOverheads As Decimal? _
        ) As Long
        ' This overload takes a transaction and returns the generated key instead of writing it
        ' into a row.
        Try
            'Create Insert command and add parameters with column values passed to method
            Const strProc As String = "INSERT INTO [Batch] ([fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads]) VALUES (@fldBatchNo, @fldBatchDate, @fldBatchDescription, @fldBatchComment, @fldBatchService, @fldSpecieCode, @fldBatchCount, @fldBatchWeight, @fldBatchProcessed, @fldBatchFreight, @fldBatchLocationID, @fldBatchColour, @fldBatchActive, @fldBatchOperator, @fldBatchOverheads)"
            ' Passing stTransaction enlists the command in the caller's transaction. It must
            ' belong to scConnection, and commit or rollback stays with the caller.
            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

            ' Non-nullable arguments are bound directly; the optional columns below go through the
            ' Nothing-to-DBNull check.
            scCommand.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = lngfldBatchNo
            scCommand.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = dtfldBatchDate
            scCommand.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = strfldBatchDescription
            scCommand.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = strfldBatchComment
            scCommand.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = blnfldBatchService
            scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
            scCommand.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = intfldBatchCount
            scCommand.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = decfldBatchWeight
            scCommand.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = blnfldBatchProcessed
            scCommand.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = decfldBatchFreight
            ' The same substitution as in the first overload: an empty nullable becomes
            ' DBNull.Value so the column stores NULL instead of failing as an unsupplied
            ' parameter.
            If lngfldBatchLocationID Is Nothing Then
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
            End If
            If intfldBatchColour Is Nothing Then
                scCommand.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = intfldBatchColour
            End If
            If blnfldBatchActive Is Nothing Then
                scCommand.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = blnfldBatchActive
            End If
            If strfldBatchOperator Is Nothing Then
                scCommand.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = strfldBatchOperator
            End If
            If decfldBatchOverheads Is Nothing Then
                scCommand.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = decfldBatchOverheads
            End If

                ' The insert runs inside the transaction, so a later rollback by the caller
                ' removes the row and frees nothing but the row itself.
                scCommand.ExecuteNonQuery()
            End Using

            'Get the last inserted Identity value and insert to local variable for return
            Using scIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scIdentity.CommandTimeout = 30
                ' Assigning to Insert sets the function's return value. The identity query uses
                ' the same connection and transaction, so it sees the row just inserted. CType
                ' turns the scalar into a Long; for example, a new key of 1042 is returned as
                ' 1042.
                Insert = CType(scIdentity.ExecuteScalar, Long)
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' The abort is not wrapped, so callers handling thread shutdown still see its own
            ' type.
            Throw
        Catch Ex As Exception
            ' Because the function exits through this Throw, callers never get a return value for
            ' a failed insert.
            Throw New ApplicationException("clsDbBatch.Insert: Error inserting record to table ""Batch"": " & Ex.Message, Ex)
        End Try

    End Function

    '''<summary>
    ''' Insert batch record to table with transactions, supplied key and field values
    '''</summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal lngfldBatchID As Long, _
        ByVal lngfldBatchNo As Long, _
        ByVal dtfldBatchDate As Date, _
        ByVal strfldBatchDescription As String, _
        ByVal strfldBatchComment As String, _
        ByVal blnfldBatchService As Boolean, _
        ByVal shtfldSpecieCode As Short, _
        ByVal intfldBatchCount As Integer, _
        ByVal decfldBatchWeight As Decimal, _
        ByVal blnfldBatchProcessed As Boolean, _
        ByVal decfldBatchFreight As Decimal, _
        ByVal lngfldBatchLocationID As Long?, _
        ByVal intfldBatchColour As Integer?, _
        ByVal blnfldBatchActive As Boolean?, _
        ByVal strfldBatchOperator As String, _
        ByVal decfldBatchOverheads As Decimal? _
        )
        ' This overload combines a caller-supplied key with a transaction and returns nothing,
        ' since the key is already known to the caller.
        Try
            'Create Insert command and add parameters with column values passed to method

            Const strProc As String = "INSERT INTO [Batch] ([fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads]) VALUES (@fldBatchID, @fldBatchNo, @fldBatchDate, @fldBatchDescription, @fldBatchComment, @fldBatchService, @fldSpecieCode, @fldBatchCount, @fldBatchWeight, @fldBatchProcessed, @fldBatchFreight, @fldBatchLocationID, @fldBatchColour, @fldBatchActive, @fldBatchOperator, @fldBatchOverheads)"

            ' Enlisting in stTransaction lets this insert be committed or rolled back together
            ' with other work on the same connection.
            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

            ' The supplied key goes straight into fldBatchID; reusing an existing key fails the
            ' insert inside the transaction and surfaces as the wrapped exception.
            scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
            scCommand.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = lngfldBatchNo
            scCommand.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = dtfldBatchDate
            scCommand.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = strfldBatchDescription
            scCommand.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = strfldBatchComment
            scCommand.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = blnfldBatchService
            scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
            scCommand.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = intfldBatchCount
            scCommand.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = decfldBatchWeight
            scCommand.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = blnfldBatchProcessed
            scCommand.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = decfldBatchFreight
            ' Each optional column is bound to DBNull.Value when empty and to its value otherwise,
            ' the same as in the other argument-based overloads.
            If lngfldBatchLocationID Is Nothing Then
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
            End If
            If intfldBatchColour Is Nothing Then
                scCommand.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = intfldBatchColour
            End If
            If blnfldBatchActive Is Nothing Then
                scCommand.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = blnfldBatchActive
            End If
            If strfldBatchOperator Is Nothing Then
                scCommand.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = strfldBatchOperator
            End If
            If decfldBatchOverheads Is Nothing Then
                scCommand.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = decfldBatchOverheads
            End If

                ' The row count is not checked; success means only that the statement ran without
                ' raising an error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' When this wraps an error, the transaction is left as it is for the caller to roll
            ' back.
            Throw New ApplicationException("clsDbBatch.Insert: Error inserting record to table ""Batch"": " & Ex.Message, Ex)
        End Try

    End Sub

End Class
