' Writes rows to the Payments table through parameterized SQL commands, using three families of
' overloads. One family opens and closes its own connection from Connection.PcsConnectionString,
' one runs on a connection the caller supplies, and one also enlists every command in a
' transaction the caller supplies. Each family has an insert that lets the database assign
' fldPaymentID and reads it back with SELECT @@Identity on the same connection, an insert that
' sends the ID explicitly, and row-based variants that read values from a clsDrPayments by the
' field-name constants; the self-connecting family also has two Update overloads keyed on
' fldPaymentID. All members are Shared and keep no state between calls. Every insert and update
' lets ThreadAbortException pass unchanged and wraps any other failure in an ApplicationException
' that carries the method name and the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPayments

    'Constants
    Public Const FieldNamefldPaymentID As String = "fldPaymentID"
    ''' <summary>
    ''' Column names and SQL types are kept in pairs, one pair per Payments column. The row-based
    ''' methods index drRow with the FieldName constants, so the name strings here must match both
    ''' the table columns and the keys that clsDrPayments accepts.
    ''' </summary>
    Public Const FieldTypefldPaymentID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' Text columns are bound as VarChar with no size set on the parameter, so SqlClient infers the
    ''' parameter length from each value it is given.
    ''' </summary>
    Public Const FieldNamefldPaymentDescription As String = "fldPaymentDescription"
    Public Const FieldTypefldPaymentDescription As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Bit column: a VB Boolean True is stored as 1 and False as 0.
    ''' </summary>
    Public Const FieldNamefldPaymentActive As String = "fldPaymentActive"
    Public Const FieldTypefldPaymentActive As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' This is the one column that the scalar-argument overloads explicitly turn from Nothing into
    ''' DBNull, so it is the text column they write as NULL when given Nothing.
    ''' </summary>
    Public Const FieldNamefldPaymentProcess As String = "fldPaymentProcess"
    Public Const FieldTypefldPaymentProcess As SqlDbType = SqlDbType.VarChar

    'Methods
    Public Sub New()

        ' This is a static class.  Should not be instantiated
    End Sub

    'Insert one record

    'With autoincrement ID
    Friend Shared Function Insert(
                 ByVal strfldPaymentDescription As String,
                 ByVal blnfldPaymentActive As Boolean,
                 ByVal strfldPaymentProcess As String) As Long

        ' Insert with a database-assigned key. The INSERT runs first, then a second command on the
        ' same still-open connection reads @@Identity. Both commands must share one connection
        ' because @@Identity belongs to the session; a fresh connection would not see the value
        ' this insert produced.
        Dim strSQL As String
        ' lngPK is only returned after both commands succeed, because every failure path leaves
        ' through a Throw.
        Dim lngPK As Long

        ' The Try also covers building the connection and opening it, so a bad connection string
        ' or an unreachable server surfaces as the same ApplicationException as a failed insert.
        Try

            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                     & "([fldPaymentDescription], " _
                     & "[fldPaymentActive], " _
                     & "[fldPaymentProcess]) " _
                     & "VALUES (@fldPaymentDescription, " _
                     & "@fldPaymentActive, " _
                     & "@fldPaymentProcess)"


            'Create a connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection lives only for this call, so the key read below must happen
                ' inside this Using block, before the session ends.
                scConnection.Open()

                'Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties
                    scCommand.CommandTimeout = 30

                    'Add parameters
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                        .Value = strfldPaymentDescription
                    ' Parameters are matched to the SQL by name, not by the order in which they
                    ' are added.
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentActive", SqlDbType.Bit) _
                        .Value = blnfldPaymentActive

                    ' Nothing becomes DBNull.Value so the column is written as NULL. An empty
                    ' string is not Nothing and is stored as an empty string: Nothing gives NULL,
                    ' while "" gives ''.
                    If IsNothing(strfldPaymentProcess) Then
                        scCommand _
                            .Parameters _
                            .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                            .Value = DBNull.Value
                    Else
                        scCommand _
                            .Parameters _
                            .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                            .Value = strfldPaymentProcess
                    End If


                    'Execute the insert
                    scCommand.ExecuteNonQuery()

                End Using

                'Retrieve last autokey inserted
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    'Set command properties
                    scCommand.CommandTimeout = 30

                    'Get the results of the query
                    lngPK = CLng(scCommand.ExecuteScalar)

                End Using

                ' The Using block disposes the connection even when an exception skips this Close.
                scConnection.Close()

            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' This handler is listed before the general Exception handler so that a thread abort
            ' is rethrown as itself rather than being wrapped in an ApplicationException.
            Throw

        Catch ex As Exception
            ' The new message joins a fixed prefix naming the method and table with ex.Message.
            ' The original exception is kept as InnerException, so callers can still reach the
            ' SqlException details, such as the server error number.
            Throw New ApplicationException("clsDbPayments.Insert:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)
        End Try

        ' Worked example: if the identity column hands out 42, @@Identity comes back from
        ' ExecuteScalar as a Decimal 42, and CLng turns it into 42L. If the session had produced
        ' no identity value, ExecuteScalar would return DBNull and CLng would throw
        ' InvalidCastException, which the general handler wraps.
        Return lngPK

    End Function

    'With manual PrimaryKey
    Friend Shared Sub Insert( _
                 ByVal lngfldPaymentID As Long, _
                 ByVal strfldPaymentDescription As String, _
                 ByVal blnfldPaymentActive As Boolean, _
                 ByVal strfldPaymentProcess As String)

        ' This overload inserts with a key chosen by the caller, with IDENTITY_INSERT switched on
        ' for Payments around the insert. If the column is a key, an ID that already exists
        ' makes the insert fail. Nothing is returned.
        Dim strSQL As String

        ' The ON, the INSERT and the OFF are sent as one batch on one command, so all three run in
        ' the same session, which SET IDENTITY_INSERT requires.
        Try
            ' Create insert statement
            strSQL = "SET IDENTITY_INSERT [Payments] ON; INSERT INTO [Payments] " _
                     & "([fldPaymentID], " _
                     & "[fldPaymentDescription], " _
                     & "[fldPaymentActive], " _
                     & "[fldPaymentProcess]) " _
                     & "VALUES (@fldPaymentID, " _
                     & "@fldPaymentDescription, " _
                     & "@fldPaymentActive, " _
                     & "@fldPaymentProcess); SET IDENTITY_INSERT [Payments] OFF"


            'Create a connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties
                    scCommand.CommandTimeout = 30

                    'Add parameters
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentID", SqlDbType.BigInt) _
                        .Value = lngfldPaymentID
                    ' The caller's Long goes straight into the BigInt parameter. No range check is
                    ' done here; any value the column rejects fails on the server.
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                        .Value = strfldPaymentDescription
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentActive", SqlDbType.Bit) _
                        .Value = blnfldPaymentActive

                    ' The same Nothing-to-NULL rule as in the auto-key overload applies to
                    ' fldPaymentProcess. The other arguments are bound as given.
                    If IsNothing(strfldPaymentProcess) Then
                        scCommand _
                            .Parameters _
                            .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                            .Value = DBNull.Value
                    Else
                        scCommand _
                            .Parameters _
                            .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                            .Value = strfldPaymentProcess
                    End If


                    'Execute the insert
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' This overload uses the same message prefix as the auto-key Insert, so the inner
            ' exception is what tells a duplicate key apart from other failures.
            Throw New ApplicationException("clsDbPayments.Insert:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try


    End Sub


    ''' <summary>
    ''' Does the same insert as the auto-key Insert, but takes the three values from drRow. Instead
    ''' of returning the new key, it writes it into drRow's fldPaymentID entry, so the caller's row
    ''' object is changed in place and holds the key after a successful call.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
                      ByVal drRow As clsDrPayments)

        Dim strSQL As String

        ' Any failure, including a failure while reading drRow by field name, is wrapped with the
        ' InsertAutoKeys prefix.
        Try
            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                    & "([fldPaymentDescription], " _
                    & "[fldPaymentActive], " _
                    & "[fldPaymentProcess]) " _
                    & "VALUES (@fldPaymentDescription, " _
                    & "@fldPaymentActive, " _
                    & "@fldPaymentProcess)"


            'Create a connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties
                    scCommand.CommandTimeout = 30

                    'Add parameters
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldPaymentDescription)
                    ' Row values are passed exactly as drRow returns them, with no Nothing check.
                    ' An entry that already holds DBNull.Value reaches the database as NULL.
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentActive", SqlDbType.Bit) _
                        .Value = drRow(FieldNamefldPaymentActive)
                    ' fldPaymentProcess is taken from the row as is, so whether it is stored as
                    ' NULL depends only on what the row holds.
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldPaymentProcess)

                    'Execute the insert
                    scCommand.ExecuteNonQuery()

                End Using

                'Get last autokey inserted
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    'Set command properties
                    scCommand.CommandTimeout = 30

                    'Get the results of the query
                    drRow(FieldNamefldPaymentID) = scCommand.ExecuteScalar

                End Using

                ' The key was assigned to drRow as the raw object ExecuteScalar returned, without
                ' the CLng used by Insert, so the value handed to the row is the Decimal that
                ' @@Identity yields.
                scConnection.Close()

            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message names InsertAutoKeys, so failures from this method can be told apart
            ' from those of the scalar Insert.
            Throw New ApplicationException("clsDbPayments.InsertAutoKeys:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a row whose key is taken from drRow, so the row must already hold fldPaymentID
    ''' before the call. IDENTITY_INSERT is switched on around the insert, exactly as in the
    ''' manual-key Insert, and nothing is read back into the row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
                      ByVal drRow As clsDrPayments)

        Dim strSQL As String

        ' The SQL text is the same batch as the manual-key Insert; only the source of the values
        ' differs.
        Try
            ' Create insert statement
            strSQL = "SET IDENTITY_INSERT [Payments] ON; INSERT INTO [Payments] " _
                  & "([fldPaymentID], " _
                  & "[fldPaymentDescription], " _
                  & "[fldPaymentActive], " _
                  & "[fldPaymentProcess]) " _
                  & "VALUES (@fldPaymentID, " _
                  & "@fldPaymentDescription, " _
                  & "@fldPaymentActive, " _
                  & "@fldPaymentProcess); SET IDENTITY_INSERT [Payments] OFF"


            'Create a connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties
                    scCommand.CommandTimeout = 30

                    'Add parameters
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentID", SqlDbType.BigInt) _
                        .Value = drRow(FieldNamefldPaymentID)
                    ' Each value is read from drRow by its FieldName constant, so all four entries
                    ' must exist in the row.
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldPaymentDescription)
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentActive", SqlDbType.Bit) _
                        .Value = drRow(FieldNamefldPaymentActive)
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldPaymentProcess)

                    'Execute the insert
                    scCommand.ExecuteNonQuery()

                End Using

                ' The connection and its session end with this call, so the IDENTITY_INSERT
                ' setting made in the batch is not used by any later call here.
                scConnection.Close()

            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message uses the Insert prefix, so the method name in the text alone does not
            ' distinguish this method from the scalar overloads.
            Throw New ApplicationException("clsDbPayments.Insert:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try


    End Sub

    'Using a Connection object
    'With autoincrement ID
    Friend Shared Function Insert( _
                 ByVal scConnection As SqlConnection, _
                 ByVal strfldPaymentDescription As String, _
                 ByVal blnfldPaymentActive As Boolean, _
                 ByVal strfldPaymentProcess As String) As Long

        ' Auto-key insert on a caller-owned connection. The connection must already be open,
        ' because this method neither opens nor closes it, and it stays open afterwards for more
        ' commands. If that connection has a pending local transaction, SqlClient rejects these
        ' commands because they carry none; the transaction overloads exist for that case.
        Dim strSQL As String
        Dim lngPK As Long

        ' A closed connection or a Nothing connection makes the command throw
        ' InvalidOperationException inside this Try, and that exception is wrapped like an SQL
        ' error.
        Try
            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                     & "([fldPaymentDescription], " _
                     & "[fldPaymentActive], " _
                     & "[fldPaymentProcess]) " _
                     & "VALUES (@fldPaymentDescription, " _
                     & "@fldPaymentActive, " _
                     & "@fldPaymentProcess)"

            'Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                    .Value = strfldPaymentDescription
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentActive", SqlDbType.Bit) _
                    .Value = blnfldPaymentActive

                ' Same Nothing-to-NULL mapping as the self-connecting overloads.
                If IsNothing(strfldPaymentProcess) Then
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = DBNull.Value
                Else
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = strfldPaymentProcess
                End If


                'Execute the insert
                scCommand.ExecuteNonQuery()

            End Using

            'Retrieve last autokey inserted
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Get the results of the query
                lngPK = CLng(scCommand.ExecuteScalar)

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' As elsewhere, a thread abort is passed on unchanged; the caller's connection is left
            ' in whatever state it reached.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPayments.Insert:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try

        ' @@Identity is read right after this insert on the caller's session, so earlier inserts
        ' the caller ran on the same connection do not affect the value returned here.
        Return lngPK

    End Function

    'With manual PrimaryKey
    Friend Shared Sub Insert( _
                 ByVal scConnection As SqlConnection, _
                 ByVal lngfldPaymentID As Long, _
                 ByVal strfldPaymentDescription As String, _
                 ByVal blnfldPaymentActive As Boolean, _
                 ByVal strfldPaymentProcess As String)

        ' Manual-key insert on a caller-owned connection. Unlike the self-connecting manual-key
        ' overload, this statement does not switch IDENTITY_INSERT. If fldPaymentID is an identity
        ' column, the caller must already have turned IDENTITY_INSERT on for Payments in this
        ' session, or the server rejects the explicit ID.
        Dim strSQL As String

        ' The statement names fldPaymentID explicitly, so the caller's value is stored as the key.
        ' A key that already exists fails only if a key or unique constraint on the column exists.
        Try
            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                     & "([fldPaymentID], " _
                     & "[fldPaymentDescription], " _
                     & "[fldPaymentActive], " _
                     & "[fldPaymentProcess]) " _
                     & "VALUES (@fldPaymentID, " _
                     & "@fldPaymentDescription, " _
                     & "@fldPaymentActive, " _
                     & "@fldPaymentProcess)"

            'Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentID", SqlDbType.BigInt) _
                    .Value = lngfldPaymentID
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                    .Value = strfldPaymentDescription
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentActive", SqlDbType.Bit) _
                    .Value = blnfldPaymentActive

                ' A Nothing process value is stored as NULL; every other argument is bound as
                ' given.
                If IsNothing(strfldPaymentProcess) Then
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = DBNull.Value
                Else
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = strfldPaymentProcess
                End If


                'Execute the insert
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The connection is neither closed nor reset on failure, so the caller decides whether
            ' to keep using it.
            Throw New ApplicationException("clsDbPayments.Insert:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try


    End Sub


    ''' <summary>
    ''' Row-based auto-key insert on a caller-owned, already open connection. Values are read from
    ''' drRow, and the generated key is written back into drRow's fldPaymentID entry; the connection
    ''' is left open.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
                      ByVal scConnection As SqlConnection, _
                      ByVal drRow As clsDrPayments)

        Dim strSQL As String

        ' Because the caller owns the connection, several rows can be inserted in turn on it, and
        ' each call reads the key of its own insert.
        Try
            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                    & "([fldPaymentDescription], " _
                    & "[fldPaymentActive], " _
                    & "[fldPaymentProcess]) " _
                    & "VALUES (@fldPaymentDescription, " _
                    & "@fldPaymentActive, " _
                    & "@fldPaymentProcess)"

            'Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                    .Value = drRow(FieldNamefldPaymentDescription)
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentActive", SqlDbType.Bit) _
                    .Value = drRow(FieldNamefldPaymentActive)
                ' The row value is passed directly, so DBNull in the row becomes NULL in the
                ' table.
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                    .Value = drRow(FieldNamefldPaymentProcess)

                'Execute the insert
                scCommand.ExecuteNonQuery()

            End Using

            'Get last autokey inserted
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Get the results of the query
                drRow(FieldNamefldPaymentID) = scCommand.ExecuteScalar

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as itself; drRow keeps whatever key it held before the
            ' call if the abort comes before the key is written.
            Throw

        Catch ex As Exception
            ' If the insert succeeds but the key read fails, the row exists in the table while
            ' drRow still lacks its new key.
            Throw New ApplicationException("clsDbPayments.InsertAutoKeys:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based manual-key insert on a caller-owned connection. The key comes from drRow, and, as
    ''' in the other manual-key overload that takes a connection, no SET IDENTITY_INSERT is sent, so
    ''' that setting is the caller's responsibility when the column is an identity column.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
                      ByVal scConnection As SqlConnection, _
                      ByVal drRow As clsDrPayments)
        Dim strSQL As String

        ' This is the plain INSERT without the IDENTITY_INSERT batch used by the self-connecting
        ' InsertManualKeys.
        Try
            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                     & "([fldPaymentID], " _
                     & "[fldPaymentDescription], " _
                     & "[fldPaymentActive], " _
                     & "[fldPaymentProcess]) " _
                     & "VALUES (@fldPaymentID, " _
                     & "@fldPaymentDescription, " _
                     & "@fldPaymentActive, " _
                     & "@fldPaymentProcess)"

            'Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentID", SqlDbType.BigInt) _
                    .Value = drRow(FieldNamefldPaymentID)
                ' All four row entries are read by name, so the row must hold every column.
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                    .Value = drRow(FieldNamefldPaymentDescription)
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentActive", SqlDbType.Bit) _
                    .Value = drRow(FieldNamefldPaymentActive)
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                    .Value = drRow(FieldNamefldPaymentProcess)

                'Execute the insert
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures keep the original exception as InnerException, so a duplicate-key error can
            ' be recognized from it.
            Throw New ApplicationException("clsDbPayments.Insert:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try
    End Sub

    'Using a Connection & Transaction object
    'With autoincrement ID
    Friend Shared Function Insert( _
                 ByVal scConnection As SqlConnection, _
                 ByVal stTransaction As SqlTransaction, _
                 ByVal strfldPaymentDescription As String, _
                 ByVal blnfldPaymentActive As Boolean, _
                 ByVal strfldPaymentProcess As String) As Long

        ' Auto-key insert inside the caller's transaction. Both the INSERT and the @@Identity read
        ' carry stTransaction, so they run inside that transaction; committing or rolling back is
        ' left entirely to the caller. A rollback removes the row even though its key was already
        ' returned, and it does not give the identity value back: if 42 was rolled back, the next
        ' insert gets 43 or higher.
        Dim strSQL As String
        Dim lngPK As Long

        ' When this method throws, it does not roll the transaction back; the caller's handler
        ' must decide whether to commit or roll back.
        Try
            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                     & "([fldPaymentDescription], " _
                     & "[fldPaymentActive], " _
                     & "[fldPaymentProcess]) " _
                     & "VALUES (@fldPaymentDescription, " _
                     & "@fldPaymentActive, " _
                     & "@fldPaymentProcess)"

            'Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                    .Value = strfldPaymentDescription
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentActive", SqlDbType.Bit) _
                    .Value = blnfldPaymentActive

                ' Same Nothing-to-NULL mapping as the other overloads.
                If IsNothing(strfldPaymentProcess) Then
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = DBNull.Value
                Else
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = strfldPaymentProcess
                End If


                'Execute the insert
                scCommand.ExecuteNonQuery()

            End Using

            'Retrieve last autokey inserted
            Using scCommand As New SqlCommand("SELECT @@Identity", _
                                              scConnection, stTransaction)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Get the results of the query
                lngPK = CLng(scCommand.ExecuteScalar)

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapped exception leaves stTransaction open, so the caller still owns it and
            ' must end it.
            Throw New ApplicationException("clsDbPayments.Insert:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try

        ' The returned key is only valid as long as the caller's transaction is not rolled back.
        Return lngPK

    End Function

    'With manual PrimaryKey
    Friend Shared Sub Insert( _
                 ByVal scConnection As SqlConnection, _
                 ByVal stTransaction As SqlTransaction, _
                 ByVal lngfldPaymentID As Long, _
                 ByVal strfldPaymentDescription As String, _
                 ByVal blnfldPaymentActive As Boolean, _
                 ByVal strfldPaymentProcess As String)

        ' Manual-key insert inside the caller's transaction. As with the other manual-key
        ' overloads that take a connection, no IDENTITY_INSERT is set here, so if fldPaymentID is
        ' an identity column the caller must have switched it on in the same session.
        Dim strSQL As String

        ' The command is created with stTransaction, so the insert becomes visible to other
        ' sessions only after the caller commits, subject to their isolation level.
        Try
            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                     & "([fldPaymentID], " _
                     & "[fldPaymentDescription], " _
                     & "[fldPaymentActive], " _
                     & "[fldPaymentProcess]) " _
                     & "VALUES (@fldPaymentID, " _
                     & "@fldPaymentDescription, " _
                     & "@fldPaymentActive, " _
                     & "@fldPaymentProcess)"

            'Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentID", SqlDbType.BigInt) _
                    .Value = lngfldPaymentID
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                    .Value = strfldPaymentDescription
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentActive", SqlDbType.Bit) _
                    .Value = blnfldPaymentActive

                ' A Nothing process value is stored as NULL; the key and the other values are
                ' bound as given.
                If IsNothing(strfldPaymentProcess) Then
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = DBNull.Value
                Else
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = strfldPaymentProcess
                End If


                'Execute the insert
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Nothing here undoes earlier work in the transaction; whether a failed insert leaves
            ' the transaction usable is decided by the server and handled by the caller.
            Throw New ApplicationException("clsDbPayments.Insert:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try


    End Sub


    ''' <summary>
    ''' Row-based auto-key insert inside the caller's transaction. The new key is written into drRow
    ''' immediately, so if the caller later rolls back, drRow still holds the ID of a row that no
    ''' longer exists.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
                      ByVal scConnection As SqlConnection, _
                      ByVal stTransaction As SqlTransaction, _
                      ByVal drRow As clsDrPayments)

        Dim strSQL As String

        ' Both commands below are given stTransaction, which SqlClient requires while the
        ' connection has a pending local transaction.
        Try
            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                    & "([fldPaymentDescription], " _
                    & "[fldPaymentActive], " _
                    & "[fldPaymentProcess]) " _
                    & "VALUES (@fldPaymentDescription, " _
                    & "@fldPaymentActive, " _
                    & "@fldPaymentProcess)"

            'Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                    .Value = drRow(FieldNamefldPaymentDescription)
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentActive", SqlDbType.Bit) _
                    .Value = drRow(FieldNamefldPaymentActive)
                ' DBNull in the row is stored as NULL; no Nothing check is made on row values.
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                    .Value = drRow(FieldNamefldPaymentProcess)

                'Execute the insert
                scCommand.ExecuteNonQuery()

            End Using

            'Get last autokey inserted
            Using scCommand As New SqlCommand("SELECT @@Identity", _
                                              scConnection, stTransaction)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Get the results of the query
                drRow(FieldNamefldPaymentID) = scCommand.ExecuteScalar

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message names InsertAutoKeys; the transaction itself is left for the caller to
            ' end.
            Throw New ApplicationException("clsDbPayments.InsertAutoKeys:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based manual-key insert inside the caller's transaction. The key is read from drRow and
    ''' nothing is written back to the row; the caller is responsible for any IDENTITY_INSERT
    ''' setting, as in the other overloads that take a connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
                      ByVal scConnection As SqlConnection, _
                      ByVal stTransaction As SqlTransaction, _
                      ByVal drRow As clsDrPayments)

        Dim strSQL As String

        ' This SQL text is the same as the other manual-key overloads that take a connection; only
        ' the transaction on the command differs.
        Try
            ' Create insert statement
            strSQL = "INSERT INTO [Payments] " _
                     & "([fldPaymentID], " _
                     & "[fldPaymentDescription], " _
                     & "[fldPaymentActive], " _
                     & "[fldPaymentProcess]) " _
                     & "VALUES (@fldPaymentID, " _
                     & "@fldPaymentDescription, " _
                     & "@fldPaymentActive, " _
                     & "@fldPaymentProcess)"

            'Create a command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command properties
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentID", SqlDbType.BigInt) _
                    .Value = drRow(FieldNamefldPaymentID)
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                    .Value = drRow(FieldNamefldPaymentDescription)
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentActive", SqlDbType.Bit) _
                    .Value = drRow(FieldNamefldPaymentActive)
                ' The row's process value passes through unchanged, DBNull included.
                scCommand _
                    .Parameters _
                    .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                    .Value = drRow(FieldNamefldPaymentProcess)

                'Execute the insert
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The caller's transaction stays open after the failure and must be committed or
            ' rolled back by the caller.
            Throw New ApplicationException("clsDbPayments.Insert:" & _
                                           " Error inserting record to table ""Payments"": " & ex.Message, ex)

        End Try
    End Sub

    'Update one record

    Friend Shared Overloads Sub Update( _
                 ByVal lngfldPaymentID As Long, _
                 ByVal strfldPaymentDescription As String, _
                 ByVal blnfldPaymentActive As Boolean, _
                 ByVal strfldPaymentProcess As String)

        ' Updates one row through a connection it opens itself. The statement rewrites all three
        ' non-key columns from the arguments, so a caller that wants to change only one column
        ' must pass the current values of the other two.
        Dim strSQL As String

        ' Only the row whose fldPaymentID equals the argument is matched; the key itself is never
        ' changed.
        Try
            ' Create update statement
            strSQL = "UPDATE [Payments] " _
                        & "SET " _
                        & "[fldPaymentDescription] = @fldPaymentDescription, " _
                        & "[fldPaymentActive] = @fldPaymentActive, " _
                        & "[fldPaymentProcess] = @fldPaymentProcess " _
                        & "WHERE " _
                        & "[fldPaymentID] = @fldPaymentID"

            'Create a connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties
                    scCommand.CommandTimeout = 30

                    'Add parameters
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentID", SqlDbType.BigInt) _
                        .Value = lngfldPaymentID
                    ' The ID parameter is added first even though it appears last in the SQL;
                    ' binding by name makes the order irrelevant.
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                        .Value = strfldPaymentDescription
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentActive", SqlDbType.Bit) _
                        .Value = blnfldPaymentActive

                    ' Passing Nothing clears fldPaymentProcess to NULL rather than leaving the
                    ' stored value alone.
                    If IsNothing(strfldPaymentProcess) Then
                        scCommand _
                            .Parameters _
                            .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                            .Value = DBNull.Value
                    Else
                        scCommand _
                            .Parameters _
                            .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                            .Value = strfldPaymentProcess
                    End If


                    'Execute the update
                    scCommand.ExecuteNonQuery()

                End Using

                ' The affected-row count from ExecuteNonQuery is not read, so an ID with no
                ' matching row updates nothing and the method returns without an error.
                scConnection.Close()

            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures are wrapped with the Update prefix and keep the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbPayments.Update:" & _
                                           " Error updating record in table ""Payments"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Update driven by a clsDrPayments. The row's fldPaymentID entry selects the record, and its
    ''' other three entries overwrite the stored values.
    ''' </summary>
    Friend Shared Overloads Sub Update( _
                        ByVal drRow As clsDrPayments)

        Dim strSQL As String

        ' As in the scalar Update, every non-key column is rewritten, so the row must hold current
        ' values for any column that should stay as it is.
        Try
            ' Create update statement
            strSQL = "UPDATE [Payments] " _
                        & "SET " _
                        & "[fldPaymentDescription] = @fldPaymentDescription, " _
                        & "[fldPaymentActive] = @fldPaymentActive, " _
                        & "[fldPaymentProcess] = @fldPaymentProcess " _
                        & "WHERE " _
                        & "[fldPaymentID] = @fldPaymentID"


            'Create a connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create a command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties
                    scCommand.CommandTimeout = 30

                    'Add parameters
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentID", SqlDbType.BigInt) _
                        .Value = drRow(FieldNamefldPaymentID)
                    ' Row values are passed as they are, so DBNull in the row sets the column to
                    ' NULL.
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentDescription", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldPaymentDescription)
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentActive", SqlDbType.Bit) _
                        .Value = drRow(FieldNamefldPaymentActive)
                    scCommand _
                        .Parameters _
                        .Add("@fldPaymentProcess", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldPaymentProcess)

                    'Execute the update
                    scCommand.ExecuteNonQuery()

                End Using

                ' As in the scalar Update, a key that matches no row leaves the table unchanged
                ' and raises no error.
                scConnection.Close()

            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapped message is the same as the scalar Update's, so the inner exception is
            ' what identifies the cause.
            Throw New ApplicationException("clsDbPayments.Update:" & _
                                           " Error updating record in table ""Payments"": " & ex.Message, ex)

        End Try
    End Sub

End Class
