' Writes Agent records to SQL Server through six insert routines that differ in two ways: whether
' the key column fldAgentID is generated by the database and read back, or supplied by the caller,
' and whether the commands run on a plain connection or inside the caller's transaction. The two
' Insert routines take the values as separate arguments, and the other four read them from a
' clsDrAgent row through the FieldName constants. Each routine builds one parameterized INSERT and
' executes it. The generated-key routines then run SELECT @@Identity on the same connection, so
' the new key either lands in the row or becomes the return value. Nothing here opens, closes,
' commits or rolls back anything, because the caller owns the connection and the transaction. Any
' failure other than a thread abort is rethrown as an ApplicationException that keeps the original
' as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbAgent
#Region " Field Names "
' These constants make it easier to use fields in the code.
#End Region


#Region " Insert "

    ''' <summary>
    ''' Inserts a record into the "Agent" table in the database.
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="drRow">DataRow containing the data values to be inserted into table. Must be of type clsDrAgent.</param>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbAgent.clsDrAgent)

        ' Both the INSERT and the identity read-back sit in one Try, so any failure surfaces as a
        ' single wrapped exception. If the INSERT succeeds but the read-back fails, the record is
        ' already written while drRow still lacks its new key.
        Try

            ' fldAgentID is left out of the column list so the database supplies it. The fifteen
            ' columns and fifteen placeholders must stay in matching order, and each placeholder
            ' name must match a Parameters.Add call below, or the server reports an undeclared or
            ' missing parameter.
            Const strSql As String = "INSERT INTO [Agent] ([fldAgentCode], [fldAgentName], " & _
                                        "[fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], " & _
                                        "[fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], " & _
                                        "[fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) " & _
                                        "VALUES (@fldAgentCode, @fldAgentName, " & _
                                        "@fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, " & _
                                        "@fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, " & _
                                        "@fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"
            ' No transaction is passed, so this overload only works when the connection has no
            ' pending local transaction, because SqlClient refuses a command whose Transaction
            ' does not match the one open on its connection. The connection must already be open,
            ' since nothing here opens it.
            Using sqlInsertCommand As New SqlCommand(strSql, scConnection)
                ' The command gets thirty seconds. A longer run is cancelled with a SqlException,
                ' which the general catch below wraps.
                sqlInsertCommand.CommandTimeout = 30
                ' Values are copied straight from the row's columns. A DBNull in the row is sent
                ' as SQL NULL, so this overload needs no Nothing check, unlike the argument-based
                ' Insert routines. VarChar with no Size set lets SqlClient infer the length from
                ' each value.
                sqlInsertCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCode)
                sqlInsertCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentName)
                sqlInsertCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAddress)
                sqlInsertCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCity)
                sqlInsertCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentState)
                sqlInsertCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentPostcode)
                sqlInsertCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentTel)
                sqlInsertCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentFax)
                sqlInsertCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentEmail)
                sqlInsertCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentWeb)
                sqlInsertCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentABN)
                sqlInsertCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact1)
                sqlInsertCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact2)
                ' The Bit parameter maps True to 1 and False to 0. The row's value must be a
                ' Boolean or DBNull for the conversion to succeed.
                sqlInsertCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = drRow(FieldNamefldAgentActive)
                sqlInsertCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAttacheCode)
                ' The affected-row count that ExecuteNonQuery returns is ignored. A constraint or
                ' conversion failure throws instead, which skips the key read-back.
                sqlInsertCommand.ExecuteNonQuery()
            End Using
            ' Retrieve the new primary key value and add it to the DataRow.
            Using cmdMaxID As New SqlCommand("SELECT @@Identity", scConnection)
                ' @@Identity is kept per session, so this query must run on the same connection
                ' right after the INSERT. It returns the last identity value generated in that
                ' session, across all scopes.
                cmdMaxID.CommandTimeout = 30
                ' ExecuteScalar returns the first column of the first row, and @@Identity is
                ' numeric, so the value arrives as a Decimal. For example, a new identity of 42
                ' comes back as Decimal 42 and is stored into the row's key column, where the
                ' DataRow converts it to that column's type.
                drRow(FieldNamefldAgentID) = cmdMaxID.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Catch order matters here. This more specific clause must stay above the Exception
            ' clause, so that a thread abort propagates as itself instead of being wrapped.
            Throw
        Catch ex As Exception
            ' Every other failure, from SQL errors to an unconvertible row value, becomes an
            ' ApplicationException. Its message carries the table name and the original message,
            ' and its InnerException keeps the original exception with its stack trace.
            Throw New ApplicationException("clsDbAgent.InsertAutoKeys: Error inserting record to table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the "Agent" table in the database.
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="drRow">DataRow containing the data values to be inserted into table. Must be of type clsDrAgent.</param>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbAgent.clsDrAgent)

        ' Unlike InsertAutoKeys, nothing is read back after the INSERT, so the key already in
        ' drRow is exactly what gets stored.
        Try

            ' fldAgentID is the first of sixteen columns here, so the caller's key is written
            ' instead of one being generated. The table must accept an explicit value in that
            ' column for the INSERT to succeed.
            Const strSql As String = "INSERT INTO [Agent] ([fldAgentID], [fldAgentCode], [fldAgentName], " & _
                                        "[fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], " & _
                                        "[fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], " & _
                                        "[fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) " & _
                                        "VALUES (@fldAgentID, @fldAgentCode, @fldAgentName, " & _
                                        "@fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, " & _
                                        "@fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, " & _
                                        "@fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"
            ' Same connection rules as the auto-key overload: the connection must already be open
            ' and must have no pending transaction.
            Using sqlInsertCommand As New SqlCommand(strSql, scConnection)
                sqlInsertCommand.CommandTimeout = 30
                ' The key travels as BigInt, a 64-bit integer. The row's ID must be set before the
                ' call, since a DBNull here would send NULL to the key column.
                sqlInsertCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                sqlInsertCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCode)
                sqlInsertCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentName)
                sqlInsertCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAddress)
                sqlInsertCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCity)
                sqlInsertCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentState)
                sqlInsertCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentPostcode)
                sqlInsertCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentTel)
                sqlInsertCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentFax)
                sqlInsertCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentEmail)
                sqlInsertCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentWeb)
                sqlInsertCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentABN)
                sqlInsertCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact1)
                sqlInsertCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact2)
                sqlInsertCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = drRow(FieldNamefldAgentActive)
                sqlInsertCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAttacheCode)
                ' Only one statement runs in this routine, so on failure this method has written
                ' nothing and there is nothing of its own to undo.
                sqlInsertCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged, as in the other routines.
            Throw
        Catch ex As Exception
            ' The same wrapping applies as in InsertAutoKeys, and the original exception stays
            ' reachable through InnerException.
            Throw New ApplicationException("clsDbAgent.Insert: Error inserting record to table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the "Agent" table in the database.
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="stTransaction">Database transaction object.</param>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal strfldAgentCode As String, _
                                            ByVal strfldAgentName As String, _
                                            ByVal strfldAgentAddress As String, _
                                            ByVal strfldAgentCity As String, _
                                            ByVal strfldAgentState As String, _
                                            ByVal strfldAgentPostcode As String, _
                                            ByVal strfldAgentTel As String, _
                                            ByVal strfldAgentFax As String, _
                                            ByVal strfldAgentEmail As String, _
                                            ByVal strfldAgentWeb As String, _
                                            ByVal strfldAgentABN As String, _
                                            ByVal strfldAgentContact1 As String, _
                                            ByVal strfldAgentContact2 As String, _
                                            ByVal blnfldAgentActive As Boolean, _
                                            ByVal strfldAgentAttacheCode As String) As Long

        ' Returns the generated key instead of writing it into a row, since no row is involved.
        ' Both statements run inside stTransaction, so a rollback by the caller discards the
        ' inserted record even though the key was already returned.
        Try

            ' This is the same fifteen-column statement as InsertAutoKeys; the key column is
            ' omitted so the database generates it.
            Const strSql As String = "INSERT INTO [Agent] ([fldAgentCode], [fldAgentName], " & _
                                        "[fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], " & _
                                        "[fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], " & _
                                        "[fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) " & _
                                        "VALUES (@fldAgentCode, @fldAgentName, " & _
                                        "@fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, " & _
                                        "@fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, " & _
                                        "@fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"
            ' Passing stTransaction enlists the command in the caller's transaction, which
            ' SqlClient requires when the connection has one pending. stTransaction must belong to
            ' scConnection, and the connection must be open.
            Using sqlInsertCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqlInsertCommand.CommandTimeout = 30
                ' Arguments are sent as given. Apart from the attache code, each string must be
                ' non-Nothing, because a parameter whose Value is Nothing is not sent at all and
                ' the server then reports it as missing.
                sqlInsertCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = strfldAgentCode
                sqlInsertCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = strfldAgentName
                sqlInsertCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = strfldAgentAddress
                sqlInsertCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = strfldAgentCity
                sqlInsertCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = strfldAgentState
                sqlInsertCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = strfldAgentPostcode
                sqlInsertCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = strfldAgentTel
                sqlInsertCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = strfldAgentFax
                sqlInsertCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = strfldAgentEmail
                sqlInsertCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = strfldAgentWeb
                sqlInsertCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = strfldAgentABN
                sqlInsertCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = strfldAgentContact1
                sqlInsertCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = strfldAgentContact2
                ' A Boolean argument cannot be Nothing, so it goes straight into the Bit parameter
                ' as 1 or 0.
                sqlInsertCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = blnfldAgentActive
                ' fldAgentAttacheCode is the one optional value. Nothing is turned into
                ' DBNull.Value so the column receives SQL NULL instead of the parameter being
                ' dropped.
                If strfldAgentAttacheCode Is Nothing Then
                    sqlInsertCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' A non-Nothing code is sent unchanged.
                    sqlInsertCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = strfldAgentAttacheCode
                End If
                ' If this throws, the identity query never runs, and the wrapped exception reaches
                ' the caller, who decides whether to roll back.
                sqlInsertCommand.ExecuteNonQuery()
            End Using
            ' Retrieve the new primary key value and return it.
            Using cmdMaxID As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The identity query also carries stTransaction. Without it, SqlClient would
                ' refuse to run the query on a connection with a pending transaction.
                cmdMaxID.CommandTimeout = 30
                ' The scalar arrives as a Decimal and CType narrows it to Long, so Decimal 1005
                ' becomes 1005L. If the scalar were DBNull, CType would throw InvalidCastException
                ' and the catch below would wrap it. Returning from inside Using still disposes
                ' the command first.
                Return CType(cmdMaxID.ExecuteScalar, Long)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped, ahead of the general handler.
            Throw
        Catch ex As Exception
            ' Any other error, including a failed conversion of the identity, is wrapped with the
            ' original kept as InnerException.
            Throw New ApplicationException("clsDbAgent.Insert: Error inserting record to table ""Agent"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Inserts a record into the "Agent" table in the database.
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="stTransaction">Database transaction object.</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal lngfldAgentID As Long, _
                                            ByVal strfldAgentCode As String, _
                                            ByVal strfldAgentName As String, _
                                            ByVal strfldAgentAddress As String, _
                                            ByVal strfldAgentCity As String, _
                                            ByVal strfldAgentState As String, _
                                            ByVal strfldAgentPostcode As String, _
                                            ByVal strfldAgentTel As String, _
                                            ByVal strfldAgentFax As String, _
                                            ByVal strfldAgentEmail As String, _
                                            ByVal strfldAgentWeb As String, _
                                            ByVal strfldAgentABN As String, _
                                            ByVal strfldAgentContact1 As String, _
                                            ByVal strfldAgentContact2 As String, _
                                            ByVal blnfldAgentActive As Boolean, _
                                            ByVal strfldAgentAttacheCode As String)

        ' Uses a caller-supplied key inside the caller's transaction and returns nothing. It is
        ' the counterpart of the Long-returning Insert, which lets the database choose the key.
        Try

            ' Sixteen columns including fldAgentID. Placeholder order and names must line up with
            ' the Parameters.Add calls below.
            Const strSql As String = "INSERT INTO [Agent] ([fldAgentID], [fldAgentCode], [fldAgentName], " & _
                                        "[fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], " & _
                                        "[fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], " & _
                                        "[fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) " & _
                                        "VALUES (@fldAgentID, @fldAgentCode, @fldAgentName, " & _
                                        "@fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, " & _
                                        "@fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, " & _
                                        "@fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"
            ' The command is enlisted in stTransaction, so the connection must be open and the
            ' transaction must belong to it.
            Using sqlInsertCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqlInsertCommand.CommandTimeout = 30
                ' A Long maps directly to BigInt, so any key value from Long.MinValue to
                ' Long.MaxValue passes without conversion.
                sqlInsertCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                sqlInsertCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = strfldAgentCode
                sqlInsertCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = strfldAgentName
                sqlInsertCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = strfldAgentAddress
                sqlInsertCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = strfldAgentCity
                sqlInsertCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = strfldAgentState
                sqlInsertCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = strfldAgentPostcode
                sqlInsertCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = strfldAgentTel
                sqlInsertCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = strfldAgentFax
                sqlInsertCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = strfldAgentEmail
                sqlInsertCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = strfldAgentWeb
                sqlInsertCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = strfldAgentABN
                sqlInsertCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = strfldAgentContact1
                sqlInsertCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = strfldAgentContact2
                sqlInsertCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = blnfldAgentActive
                ' Same Nothing-to-DBNull mapping as the generated-key Insert. The other string
                ' arguments still need non-Nothing values.
                If strfldAgentAttacheCode Is Nothing Then
                    sqlInsertCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlInsertCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = strfldAgentAttacheCode
                End If
                ' Nothing is read back, because the caller already holds the key it passed in.
                sqlInsertCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort propagates as itself.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped in an ApplicationException with the original as
            ' InnerException.
            Throw New ApplicationException("clsDbAgent.Insert: Error inserting record to table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the "Agent" table in the database.
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="drRow">DataRow containing the data values to be inserted into table. Must be of type clsDrAgent.</param>
    ''' <param name="stTransaction">Database transaction object.</param>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbAgent.clsDrAgent)

        ' Transactional twin of the first InsertAutoKeys, with the same statement and row mapping.
        ' Here both the INSERT and the identity query are enlisted in stTransaction.
        Try

            ' Key column omitted so the database generates it; fifteen columns matched by fifteen
            ' placeholders.
            Const strSql As String = "INSERT INTO [Agent] ([fldAgentCode], [fldAgentName], " & _
                                        "[fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], " & _
                                        "[fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], " & _
                                        "[fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) " & _
                                        "VALUES (@fldAgentCode, @fldAgentName, " & _
                                        "@fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, " & _
                                        "@fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, " & _
                                        "@fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"
            ' Enlisting in stTransaction is required because the connection has a pending
            ' transaction. The identity query below must carry the same transaction.
            Using sqlInsertCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqlInsertCommand.CommandTimeout = 30
                ' DBNull values in the row become SQL NULL, as in the non-transactional overload.
                ' VarChar lengths are inferred from each value.
                sqlInsertCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCode)
                sqlInsertCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentName)
                sqlInsertCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAddress)
                sqlInsertCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCity)
                sqlInsertCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentState)
                sqlInsertCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentPostcode)
                sqlInsertCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentTel)
                sqlInsertCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentFax)
                sqlInsertCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentEmail)
                sqlInsertCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentWeb)
                sqlInsertCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentABN)
                sqlInsertCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact1)
                sqlInsertCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact2)
                sqlInsertCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = drRow(FieldNamefldAgentActive)
                sqlInsertCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAttacheCode)
                ' If this throws, drRow's key column is left untouched, because the read-back
                ' below never runs.
                sqlInsertCommand.ExecuteNonQuery()
            End Using
            ' Retrieve the new primary key value and add it to the DataRow.
            Using cmdMaxID As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' @@Identity is read on the same connection straight after the INSERT, so it
                ' reports the key just generated in this session.
                cmdMaxID.CommandTimeout = 30
                ' The key is written into drRow at once. If the caller later rolls back
                ' stTransaction, the database row is gone but drRow still holds this key, since
                ' nothing here resets it.
                drRow(FieldNamefldAgentID) = cmdMaxID.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts bypass the wrapping below.
            Throw
        Catch ex As Exception
            ' Other failures become an ApplicationException naming the table, with the original
            ' exception as InnerException.
            Throw New ApplicationException("clsDbAgent.InsertAutoKeys: Error inserting record to table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the "Agent" table in the database.
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="drRow">DataRow containing the data values to be inserted into table. Must be of type clsDrAgent.</param>
    ''' <param name="stTransaction">Database transaction object.</param>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbAgent.clsDrAgent)

        ' Transactional twin of the first InsertManualKeys: it writes the row's own key and reads
        ' nothing back.
        Try

            ' Sixteen-column statement with fldAgentID supplied by the row instead of generated.
            Const strSql As String = "INSERT INTO [Agent] ([fldAgentID], [fldAgentCode], [fldAgentName], " & _
                                        "[fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], " & _
                                        "[fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], " & _
                                        "[fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) " & _
                                        "VALUES (@fldAgentID, @fldAgentCode, @fldAgentName, " & _
                                        "@fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, " & _
                                        "@fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, " & _
                                        "@fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"
            ' Enlisted in stTransaction, so a rollback by the caller removes the row again. The
            ' connection must be open.
            Using sqlInsertCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqlInsertCommand.CommandTimeout = 30
                ' The row's key must be filled in before the call, and it is sent as a 64-bit
                ' BigInt.
                sqlInsertCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                sqlInsertCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCode)
                sqlInsertCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentName)
                sqlInsertCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAddress)
                sqlInsertCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCity)
                sqlInsertCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentState)
                sqlInsertCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentPostcode)
                sqlInsertCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentTel)
                sqlInsertCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentFax)
                sqlInsertCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentEmail)
                sqlInsertCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentWeb)
                sqlInsertCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentABN)
                sqlInsertCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact1)
                sqlInsertCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact2)
                sqlInsertCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = drRow(FieldNamefldAgentActive)
                sqlInsertCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAttacheCode)
                ' A single statement runs, so any failure here leaves nothing from this call in
                ' the database apart from what the caller's transaction already holds.
                sqlInsertCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched.
            Throw
        Catch ex As Exception
            ' Every other error is wrapped with its original message appended and the exception
            ' kept as InnerException.
            Throw New ApplicationException("clsDbAgent.Insert: Error inserting record to table ""Agent"": " & ex.Message, ex)
        End Try

    End Sub

#End Region


End Class
