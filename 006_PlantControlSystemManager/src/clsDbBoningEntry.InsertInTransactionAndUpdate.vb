' Writes BoningEntry rows to SQL Server through parameterised INSERT and UPDATE commands built
' from fixed column lists. Every method is Shared and keeps no state between calls. The methods
' differ in where the values come from: typed arguments, a clsDrBoningEntry row read by this
' class's field-name constants, or SqlParameter objects the caller builds. They also differ in
' connection handling: overloads without a connection argument open and close their own connection
' from modGlobals.Connection.PcsConnectionString, while the others run on a connection the caller
' has already opened and, where one is given, inside the caller's transaction. InsertAutoKeys must
' read the generated key on the same connection right after its INSERT, and every failure except a
' thread abort leaves as an ApplicationException that names the method and keeps the original as
' its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBoningEntry

    ' constants for all of the field names in the BoningEntry table

    ''' <summary>
    ''' Insert a record into the BoningEntry table
    ''' </summary>
    ''' <param name="scConnection">A connection already opened by the parent function</param>
    ''' <param name="stTransaction">A transaction in progress</param>
    ''' <param name="lngfldBoningEntryID">[bigint]</param>
    ''' <param name="dtfldBoningEntryDate">[datetime]</param>
    ''' <param name="shtfldOperatorCode">[smallint]</param>
    ''' <param name="decfldBoningEntryWeight">[money]</param>
    ''' <param name="strfldBoningEntryBodyNumber">[varchar](50)</param>
    ''' <param name="lngfldBoningEntryStatusID">[bigint] NULLABLE</param>
    ''' <param name="decfldBoningEntrySize">[money] NULLABLE</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                                 ByVal stTransaction As SqlClient.SqlTransaction, _
                                 ByVal lngfldBoningEntryID As Int64, _
                                 ByVal dtfldBoningEntryDate As Date, _
                                 ByVal shtfldOperatorCode As Int16, _
                                 ByVal decfldBoningEntryWeight As Decimal, _
                                 ByVal strfldBoningEntryBodyNumber As String, _
                                 ByVal lngfldBoningEntryStatusID As Nullable(Of Int64), _
                                 ByVal decfldBoningEntrySize As Nullable(Of Decimal))

        ' Building the SQL text also sits inside the Try, so any failure at all reaches the catch
        ' blocks below and leaves the method as a single wrapped exception type.
        Try

            ' The column list and the VALUES list pair up by position, so adding or moving a
            ' column means editing both lists together. The parameters bind by name, so the order
            ' of the Parameters.Add calls below does not have to match.
            Dim strSQL As String = "INSERT INTO [BoningEntry] (" _
                                & "[fldBoningEntryID]" _
                                & ", [fldBoningEntryDate]" _
                                & ", [fldOperatorCode]" _
                                & ", [fldBoningEntryWeight]" _
                                & ", [fldBoningEntryBodyNumber]" _
                                & ", [fldBoningEntryStatusID]" _
                                & ", [fldBoningEntrySize]" _
                                & ") VALUES (" _
                                & "@fldBoningEntryID" _
                                & ", @fldBoningEntryDate" _
                                & ", @fldOperatorCode" _
                                & ", @fldBoningEntryWeight" _
                                & ", @fldBoningEntryBodyNumber" _
                                & ", @fldBoningEntryStatusID" _
                                & ", @fldBoningEntrySize" _
                                & ")"

            ' Passing stTransaction enlists the command in the caller's transaction, so this row
            ' commits or rolls back with the caller's other work. The method never commits, rolls
            ' back or closes the connection; the Using only disposes the command.
            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                With sqlCommand
                    ' The timeout is in seconds. If it runs out, ExecuteNonQuery throws, the catch
                    ' below wraps the error, and the open transaction is left for the caller to
                    ' deal with.
                    .CommandTimeout = 30
                    .Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = lngfldBoningEntryID
                    ' The parameter is typed DateTime, so a Date outside the SQL Server datetime
                    ' range (years 1753 to 9999), such as an unset Date.MinValue, fails when the
                    ' command executes, not when it is added here.
                    .Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = dtfldBoningEntryDate
                    .Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' The money type keeps four decimal places and spans roughly plus or minus 922
                    ' trillion, and a weight outside that range makes the command fail.
                    .Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = decfldBoningEntryWeight
                    ' A Nothing string is sent as DBNull.Value because a parameter whose Value is
                    ' Nothing is not sent at all, and the server would then report it as missing.
                    ' An empty string is not Nothing, so it is stored as an empty varchar, not as
                    ' NULL.
                    If strfldBoningEntryBodyNumber Is Nothing Then
                        .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = strfldBoningEntryBodyNumber
                    End If
                    ' A Nullable with no value is stored as SQL NULL. When it has a value,
                    ' assigning it boxes the underlying Int64, so the column gets the plain
                    ' number.
                    If lngfldBoningEntryStatusID Is Nothing Then
                        .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                    End If
                    ' The optional size follows the same rule. Passing Nothing stores NULL in
                    ' fldBoningEntrySize, while passing 0D stores a real zero.
                    If decfldBoningEntrySize Is Nothing Then
                        .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = decfldBoningEntrySize
                    End If
                    ' The affected-row count is discarded. Any rejection by the server, such as a
                    ' constraint on the table, shows up here as a SqlException and is wrapped
                    ' below.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, ahead of the general catch, so it keeps its own
            ' type and is not turned into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure becomes an ApplicationException whose message is this method's
            ' prefix followed by the original message, with the original kept as InnerException.
            ' Callers that need the SqlException number or details must read it from there.
            Throw New ApplicationException("clsDbBoningEntry.Insert: Error inserting record to table ""BoningEntry"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Insert a record into the BoningEntry table using the field values from clsDrBoningEntry
    ''' </summary>
    ''' <param name="scConnection">A connection already opened by the parent function</param>
    ''' <param name="stTransaction">A transaction in progress</param>
    ''' <param name="drRow">A clsDrBoningEntry representing a single row of the table</param>
    ''' <remarks>
    ''' Upon success, the [fldBoningEntryID] field of drRow will be updated with the newly
    ''' assigned value for this autokey field
    ''' </remarks>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                         ByVal stTransaction As SqlClient.SqlTransaction, _
                                         ByVal drRow As clsDrBoningEntry)
        Try

            ' fldBoningEntryID is left out of both lists so the server supplies the key. The
            ' @@Identity read below returns that key only if this INSERT generated an identity
            ' value.
            Dim strSQL As String = "INSERT INTO [BoningEntry] (" _
                                      & "[fldBoningEntryDate]" _
                                      & ", [fldOperatorCode]" _
                                      & ", [fldBoningEntryWeight]" _
                                      & ", [fldBoningEntryBodyNumber]" _
                                      & ", [fldBoningEntryStatusID]" _
                                      & ", [fldBoningEntrySize]" _
                                      & ") VALUES (" _
                                      & "@fldBoningEntryDate" _
                                      & ", @fldOperatorCode" _
                                      & ", @fldBoningEntryWeight" _
                                      & ", @fldBoningEntryBodyNumber" _
                                      & ", @fldBoningEntryStatusID" _
                                      & ", @fldBoningEntrySize" _
                                      & ")"

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                With sqlCommand
                    .CommandTimeout = 30
                    ' Each value is taken from drRow by this class's field-name constants and
                    ' passed on unchanged. A DBNull held in the row is therefore sent as SQL NULL,
                    ' and no Nothing-to-DBNull translation is done here as it is in Insert.
                    .Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryDate)
                    .Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbBoningEntry.FieldNamefldOperatorCode)
                    .Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryWeight)
                    .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryBodyNumber)
                    .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryStatusID)
                    .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntrySize)
                    ' This must run before the identity read. @@Identity reports the last identity
                    ' value generated on this connection, so reading it first would return the key
                    ' of an earlier row.
                    .ExecuteNonQuery()
                End With
            End Using

            ' The read uses the same connection and transaction as the INSERT because @@Identity
            ' is scoped to the connection's session, and a separate connection would not see this
            ' insert's value. @@Identity also reflects identity values generated by triggers that
            ' the insert fires.
            Using sqlCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                ' ExecuteScalar returns the identity as an Object (a Decimal, since @@Identity is
                ' numeric), and it is written into drRow's ID field. This write-back is the only
                ' change the method makes to drRow, and it happens only after the INSERT has
                ' succeeded.
                drRow(clsDbBoningEntry.FieldNamefldBoningEntryID) = sqlCommand.ExecuteScalar()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Errors from either the INSERT or the identity read end up in these catches. If the
            ' INSERT succeeded and the read then failed, the new row exists inside the caller's
            ' transaction while drRow still holds its old ID, and rolling back that transaction is
            ' how the row is discarded.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.InsertAutoKeys: Error inserting record to table ""BoningEntry"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Insert a record into the BoningEntry table using the field values from clsDrBoningEntry
    ''' </summary>
    ''' <param name="scConnection">A connection already opened by the parent function</param>
    ''' <param name="stTransaction">A transaction in progress</param>
    ''' <param name="drRow">A clsDrBoningEntry representing a single row of the table</param>
    ''' <remarks>
    ''' This routine should be used only when the primary key field is NOT an autokey
    ''' </remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                           ByVal stTransaction As SqlClient.SqlTransaction, _
                                           ByVal drRow As clsDrBoningEntry)
        Try

            ' Unlike InsertAutoKeys, fldBoningEntryID is written explicitly, so drRow must already
            ' hold the key. SQL Server rejects an explicit value for an identity column unless
            ' IDENTITY_INSERT is on for the table.
            Dim strSQL As String = "INSERT INTO [BoningEntry] (" _
                                      & "[fldBoningEntryID]" _
                                      & ", [fldBoningEntryDate]" _
                                      & ", [fldOperatorCode]" _
                                      & ", [fldBoningEntryWeight]" _
                                      & ", [fldBoningEntryBodyNumber]" _
                                      & ", [fldBoningEntryStatusID]" _
                                      & ", [fldBoningEntrySize]" _
                                      & ") VALUES (" _
                                      & "@fldBoningEntryID" _
                                      & ", @fldBoningEntryDate" _
                                      & ", @fldOperatorCode" _
                                      & ", @fldBoningEntryWeight" _
                                      & ", @fldBoningEntryBodyNumber" _
                                      & ", @fldBoningEntryStatusID" _
                                      & ", @fldBoningEntrySize" _
                                      & ")"

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                With sqlCommand
                    .CommandTimeout = 30
                    ' The key is read from drRow like every other field. A DBNull key is passed as
                    ' NULL, and the server decides whether the column accepts it.
                    .Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryID)
                    .Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryDate)
                    .Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbBoningEntry.FieldNamefldOperatorCode)
                    .Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryWeight)
                    .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryBodyNumber)
                    .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryStatusID)
                    .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntrySize)
                    .ExecuteNonQuery()
                End With
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures here carry the same "clsDbBoningEntry.Insert" prefix as the typed Insert,
            ' so a logged message with that prefix can come from either method.
            Throw New ApplicationException("clsDbBoningEntry.Insert: Error inserting record to table ""BoningEntry"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a row from BoningEntry
    ''' </summary>
    ''' <param name="lngfldBoningEntryID">[bigint]</param>
    ''' <param name="dtfldBoningEntryDate">[datetime]</param>
    ''' <param name="shtfldOperatorCode">[smallint]</param>
    ''' <param name="decfldBoningEntryWeight">[money]</param>
    ''' <param name="strfldBoningEntryBodyNumber">[varchar](50)</param>
    ''' <param name="lngfldBoningEntryStatusID">[bigint] NULLABLE</param>
    ''' <param name="decfldBoningEntrySize">[money] NULLABLE</param>
    ''' <remarks>Uses its own connection</remarks>
    Friend Overloads Shared Sub Update(ByVal lngfldBoningEntryID As Int64, _
                                 ByVal dtfldBoningEntryDate As Date, _
                                 ByVal shtfldOperatorCode As Int16, _
                                 ByVal decfldBoningEntryWeight As Decimal, _
                                 ByVal strfldBoningEntryBodyNumber As String, _
                                 ByVal lngfldBoningEntryStatusID As Nullable(Of Int64), _
                                 ByVal decfldBoningEntrySize As Nullable(Of Decimal))

        Try

            ' The ID appears only in the WHERE clause and is never set, so this overwrites the
            ' other six columns of an existing row and cannot move a row to a new key. All six
            ' columns are always written, so a Nothing argument clears its column to NULL.
            Dim strSQL As String = "UPDATE [BoningEntry] SET" _
                                & " [fldBoningEntryDate] = @fldBoningEntryDate" _
                                & ", [fldOperatorCode] = @fldOperatorCode" _
                                & ", [fldBoningEntryWeight] = @fldBoningEntryWeight" _
                                & ", [fldBoningEntryBodyNumber] = @fldBoningEntryBodyNumber" _
                                & ", [fldBoningEntryStatusID] = @fldBoningEntryStatusID" _
                                & ", [fldBoningEntrySize] = @fldBoningEntrySize" _
                                & " WHERE [fldBoningEntryID] = @fldBoningEntryID"

            ' This opens a new connection with no SqlTransaction attached, so the UPDATE takes
            ' effect as soon as ExecuteNonQuery returns. A later rollback by a caller on some
            ' other connection does not undo it.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    With sqlCommand
                        .CommandTimeout = 30
                        ' Null handling below follows the same rules as Insert: Nothing and empty
                        ' Nullables become DBNull.Value, and every other value is sent as given.
                        .Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = lngfldBoningEntryID
                        .Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = dtfldBoningEntryDate
                        .Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                        .Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = decfldBoningEntryWeight
                        If strfldBoningEntryBodyNumber Is Nothing Then
                            .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = strfldBoningEntryBodyNumber
                        End If
                        If lngfldBoningEntryStatusID Is Nothing Then
                            .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = DBNull.Value
                        Else
                            .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                        End If
                        If decfldBoningEntrySize Is Nothing Then
                            .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = decfldBoningEntrySize
                        End If
                        ' The affected-row count is ignored. An ID that matches no row updates
                        ' nothing and raises no error; for example, ID 999 with no such row simply
                        ' returns.
                        .ExecuteNonQuery()
                    End With
                End Using

                ' The connection is closed explicitly before End Using, and disposal would close
                ' it anyway. If an exception skips this line, the Using still closes and disposes
                ' the connection.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures to open the connection and failures of the command are wrapped alike, so a
            ' bad connection string and a bad value produce the same message prefix.
            Throw New ApplicationException("clsDbBoningEntry.Update: Error updating record in table ""BoningEntry"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update a row in BoningEntry using the field values from clsDrBoningEntry
    ''' </summary>
    ''' <param name="drRow">A clsDrBoningEntry representing a single row of the table</param>
    ''' <remarks>Uses its own connection</remarks>
    Friend Overloads Shared Sub Update(ByVal drRow As clsDrBoningEntry)

        Try

            ' The statement is the same as in the typed Update, but the six SET values and the
            ' WHERE key all come from drRow, so the row's own ID decides which record gets
            ' overwritten.
            Dim strSQL As String = "UPDATE [BoningEntry] SET" _
                                & " [fldBoningEntryDate] = @fldBoningEntryDate" _
                                & ", [fldOperatorCode] = @fldOperatorCode" _
                                & ", [fldBoningEntryWeight] = @fldBoningEntryWeight" _
                                & ", [fldBoningEntryBodyNumber] = @fldBoningEntryBodyNumber" _
                                & ", [fldBoningEntryStatusID] = @fldBoningEntryStatusID" _
                                & ", [fldBoningEntrySize] = @fldBoningEntrySize" _
                                & " WHERE [fldBoningEntryID] = @fldBoningEntryID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    With sqlCommand
                        .CommandTimeout = 30
                        ' drRow's values are passed on unchanged, so a DBNull field clears its
                        ' column. A value that cannot be converted to the parameter's SqlDbType
                        ' fails at ExecuteNonQuery, not here.
                        .Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryID)
                        .Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryDate)
                        .Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbBoningEntry.FieldNamefldOperatorCode)
                        .Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryWeight)
                        .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryBodyNumber)
                        .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryStatusID)
                        .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntrySize)
                        .ExecuteNonQuery()
                    End With
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A connection failure and an SQL failure both arrive here under the
            ' "clsDbBoningEntry.Update" prefix, and only the inner exception tells them apart.
            Throw New ApplicationException("clsDbBoningEntry.Update: Error updating record in table ""BoningEntry"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update one or more field values in BoningEntry
    ''' </summary>
    ''' <param name="lngfldBoningEntryID">[bigint]</param>
    ''' <param name="aspParams">An array of SqlParameter objects containing the field names and new values to be used</param>
    ''' <remarks>
    ''' Uses its own connection.
    ''' Each parameter name must exactly match its associated field name.
    ''' Each parameter must have a valid SqlDbType and value.
    ''' </remarks>
    Friend Overloads Shared Sub Update(ByVal lngfldBoningEntryID As Int64, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter)

        Try

            'Generate a SET list from the array of field names and values supplied
            'This could be done with a dictionary, but this is a bit simpler
            Dim alsFieldList As New List(Of String)
            ' Each parameter name gives both the column and its placeholder: "@fldOperatorCode"
            ' becomes "[fldOperatorCode] = @fldOperatorCode". With @fldBoningEntryWeight and
            ' @fldBoningEntrySize, the statement becomes UPDATE [BoningEntry] SET
            ' [fldBoningEntryWeight] = @fldBoningEntryWeight, [fldBoningEntrySize] =
            ' @fldBoningEntrySize WHERE [fldBoningEntryID] = @fldBoningEntryID.
            For Each sp As Data.SqlClient.SqlParameter In aspParams
                ' This check throws inside the Try, so the general catch below wraps it again. The
                ' caller sees the "clsDbBoningEntry.Update: Error updating record" prefix in front
                ' of the "missing leading" text.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The bracketed column name is copied straight from the parameter name, so only
                ' names that match real columns work. A misspelt name reaches the server and fails
                ' there as an invalid column.
                alsFieldList.Add("[" & sp.ParameterName.TrimStart(CChar("@")) & "] = " & sp.ParameterName)
            Next
            ' With an empty array the SET list is empty and the text reads "SET  WHERE", which the
            ' server rejects, so callers must pass at least one parameter. A Nothing element fails
            ' earlier, in the loop, when its ParameterName is read.
            Dim strSQL As String = "UPDATE [BoningEntry] SET " & String.Join(", ", alsFieldList.ToArray) & " WHERE [fldBoningEntryID] = @fldBoningEntryID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    With sqlCommand
                        .CommandTimeout = 30
                        ' The method adds the key parameter itself, so callers pass only the
                        ' columns they want to change.
                        .Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = lngfldBoningEntryID
                        ' AddRange puts the caller's own SqlParameter objects into this command.
                        ' ADO.NET will not add a SqlParameter that another collection already
                        ' holds, so each call needs new parameter objects; their SqlDbType, size
                        ' and Value are used as given.
                        .Parameters.AddRange(aspParams)
                        .ExecuteNonQuery()
                    End With
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Update: Error updating record in table ""BoningEntry"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update a row in BoningEntry
    ''' </summary>
    ''' <param name="scConnection">A connection already opened by the parent function</param>
    ''' <param name="lngfldBoningEntryID">[bigint]</param>
    ''' <param name="dtfldBoningEntryDate">[datetime]</param>
    ''' <param name="shtfldOperatorCode">[smallint]</param>
    ''' <param name="decfldBoningEntryWeight">[money]</param>
    ''' <param name="strfldBoningEntryBodyNumber">[varchar](50)</param>
    ''' <param name="lngfldBoningEntryStatusID">[bigint] NULLABLE</param>
    ''' <param name="decfldBoningEntrySize">[money] NULLABLE</param>
    ''' <remarks>Uses the connection from the parent function</remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                 ByVal lngfldBoningEntryID As Int64, _
                                 ByVal dtfldBoningEntryDate As Date, _
                                 ByVal shtfldOperatorCode As Int16, _
                                 ByVal decfldBoningEntryWeight As Decimal, _
                                 ByVal strfldBoningEntryBodyNumber As String, _
                                 ByVal lngfldBoningEntryStatusID As Nullable(Of Int64), _
                                 ByVal decfldBoningEntrySize As Nullable(Of Decimal))

        Try

            Dim strSQL As String = "UPDATE [BoningEntry] SET" _
                                & " [fldBoningEntryDate] = @fldBoningEntryDate" _
                                & ", [fldOperatorCode] = @fldOperatorCode" _
                                & ", [fldBoningEntryWeight] = @fldBoningEntryWeight" _
                                & ", [fldBoningEntryBodyNumber] = @fldBoningEntryBodyNumber" _
                                & ", [fldBoningEntryStatusID] = @fldBoningEntryStatusID" _
                                & ", [fldBoningEntrySize] = @fldBoningEntrySize" _
                                & " WHERE [fldBoningEntryID] = @fldBoningEntryID"

            ' This uses the caller's open connection and never opens or closes it. No transaction
            ' is set on the command, and SqlClient rejects a command that leaves out a pending
            ' local transaction on its connection, so this overload suits a connection with no
            ' SqlTransaction open.
            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                With sqlCommand
                    'if the command times out then the transaction will be rolled back by the parent routine
                    .CommandTimeout = 30
                    ' The nullable handling below follows the same rules as Insert, so a Nothing
                    ' argument stores NULL and does not leave the column unchanged.
                    .Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = lngfldBoningEntryID
                    .Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = dtfldBoningEntryDate
                    .Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    .Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = decfldBoningEntryWeight
                    If strfldBoningEntryBodyNumber Is Nothing Then
                        .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = strfldBoningEntryBodyNumber
                    End If
                    If lngfldBoningEntryStatusID Is Nothing Then
                        .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                    End If
                    If decfldBoningEntrySize Is Nothing Then
                        .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = decfldBoningEntrySize
                    End If
                    ' This returns normally even when no row has the given ID, so the caller
                    ' cannot tell a missing record from an update that succeeded.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Update: Error updating record in table ""BoningEntry"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a row in BoningEntry using the field values from clsDrBoningEntry
    ''' </summary>
    ''' <param name="scConnection">A connection already opened by the parent function</param>
    ''' <param name="drRow">A clsDrBoningEntry representing a single row of the table</param>
    ''' <remarks>Uses the connection from the parent function</remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                 ByVal drRow As clsDrBoningEntry)

        Try

            Dim strSQL As String = "UPDATE [BoningEntry] SET" _
                                  & " [fldBoningEntryDate] = @fldBoningEntryDate" _
                                  & ", [fldOperatorCode] = @fldOperatorCode" _
                                  & ", [fldBoningEntryWeight] = @fldBoningEntryWeight" _
                                  & ", [fldBoningEntryBodyNumber] = @fldBoningEntryBodyNumber" _
                                  & ", [fldBoningEntryStatusID] = @fldBoningEntryStatusID" _
                                  & ", [fldBoningEntrySize] = @fldBoningEntrySize" _
                                  & " WHERE [fldBoningEntryID] = @fldBoningEntryID"

            ' The same rules apply as in the connection overload above: the caller keeps ownership
            ' of the open connection, and the command carries no transaction.
            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                With sqlCommand
                    'if the command times out then the transaction will be rolled back by the parent routine
                    .CommandTimeout = 30
                    ' The WHERE key is drRow's own ID field. An ID still holding DBNull, for
                    ' example before InsertAutoKeys has written one back, matches no row under SQL
                    ' Server's default ANSI_NULLS behaviour, so nothing is updated.
                    .Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryID)
                    .Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryDate)
                    .Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbBoningEntry.FieldNamefldOperatorCode)
                    .Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryWeight)
                    .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryBodyNumber)
                    .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntryStatusID)
                    .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = drRow(clsDbBoningEntry.FieldNamefldBoningEntrySize)
                    ' An exception here leaves the caller's connection open and usable; only the
                    ' command is disposed.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Update: Error updating record in table ""BoningEntry"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update one or more field values in BoningEntry
    ''' </summary>
    ''' <param name="scConnection">A connection already opened by the parent function</param>
    ''' <param name="lngfldBoningEntryID">[bigint]</param>
    ''' <param name="aspParams">An array of SqlParameter objects containing the field names and new values to be used</param>
    ''' <remarks>
    ''' Uses the connection from the parent function
    ''' Each parameter name must exactly match its associated field name.
    ''' Each parameter must have a valid SqlDbType and value.
    ''' </remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBoningEntryID As Int64, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            'Generate a SET list from the array of field names and values supplied
            'This could be done with a dictionary, but this is a bit simpler
            Dim alsFieldList As New List(Of String)
            ' The SET list is built exactly as in the ParamArray overload that opens its own
            ' connection, and the same rules apply: names must start with "@" and match columns,
            ' the array must not be empty, and each call needs new parameter objects.
            For Each sp As Data.SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                alsFieldList.Add("[" & sp.ParameterName.TrimStart(CChar("@")) & "] = " & sp.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [BoningEntry] SET " & String.Join(", ", alsFieldList.ToArray) & " WHERE [fldBoningEntryID] = @fldBoningEntryID"

            ' The command runs on the caller's open connection with no transaction set, and the
            ' connection is still open when the method returns or throws.
            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'if the command times out then the transaction will be rolled back by the parent routine
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = lngfldBoningEntryID
                sqlCommand.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded here as well, so an unmatched ID changes
                ' nothing without raising an error.
                sqlCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Update: Error updating record in table ""BoningEntry"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a row in BoningEntry
    ''' </summary>
    ''' <param name="scConnection">A connection already opened by the parent function</param>
    ''' <param name="stTransaction">A transaction in progress</param>
    ''' <param name="lngfldBoningEntryID">[bigint]</param>
    ''' <param name="dtfldBoningEntryDate">[datetime]</param>
    ''' <param name="shtfldOperatorCode">[smallint]</param>
    ''' <param name="decfldBoningEntryWeight">[money]</param>
    ''' <param name="strfldBoningEntryBodyNumber">[varchar](50)</param>
    ''' <param name="lngfldBoningEntryStatusID">[bigint] NULLABLE</param>
    ''' <param name="decfldBoningEntrySize">[money] NULLABLE</param>
    ''' <remarks>Uses the connection and transaction from the parent function</remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                 ByVal stTransaction As SqlClient.SqlTransaction, _
                                 ByVal lngfldBoningEntryID As Int64, _
                                 ByVal dtfldBoningEntryDate As Date, _
                                 ByVal shtfldOperatorCode As Int16, _
                                 ByVal decfldBoningEntryWeight As Decimal, _
                                 ByVal strfldBoningEntryBodyNumber As String, _
                                 ByVal lngfldBoningEntryStatusID As Nullable(Of Int64), _
                                 ByVal decfldBoningEntrySize As Nullable(Of Decimal))

        Try

            Dim strSQL As String = "UPDATE [BoningEntry] SET" _
                                & " [fldBoningEntryDate] = @fldBoningEntryDate" _
                                & ", [fldOperatorCode] = @fldOperatorCode" _
                                & ", [fldBoningEntryWeight] = @fldBoningEntryWeight" _
                                & ", [fldBoningEntryBodyNumber] = @fldBoningEntryBodyNumber" _
                                & ", [fldBoningEntryStatusID] = @fldBoningEntryStatusID" _
                                & ", [fldBoningEntrySize] = @fldBoningEntrySize" _
                                & " WHERE [fldBoningEntryID] = @fldBoningEntryID"

            ' This is the only Update overload that takes a transaction. The command joins
            ' stTransaction, so the change becomes permanent only when the caller commits, and a
            ' rollback undoes it together with any Insert done in the same transaction.
            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                With sqlCommand
                    'if the command times out then the transaction will be rolled back by the parent routine
                    .CommandTimeout = 30
                    ' Field handling matches Insert: Nothing strings and empty Nullables go in as
                    ' DBNull.Value, and all other values are sent as given, so every column except
                    ' the key is overwritten.
                    .Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = lngfldBoningEntryID
                    .Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = dtfldBoningEntryDate
                    .Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    .Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = decfldBoningEntryWeight
                    If strfldBoningEntryBodyNumber Is Nothing Then
                        .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = strfldBoningEntryBodyNumber
                    End If
                    If lngfldBoningEntryStatusID Is Nothing Then
                        .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                    End If
                    If decfldBoningEntrySize Is Nothing Then
                        .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = decfldBoningEntrySize
                    End If
                    ' Zero matched rows is not an error, so a caller that needs to know whether
                    ' the ID existed must check it separately within the same transaction.
                    .ExecuteNonQuery()
                End With
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The transaction stays open after this throw. Committing or rolling it back remains
            ' the caller's job, as it is with the Insert methods above.
            Throw New ApplicationException("clsDbBoningEntry.Update: Error updating record in table ""BoningEntry"": " & ex.Message, ex)
        End Try
    End Sub

End Class
