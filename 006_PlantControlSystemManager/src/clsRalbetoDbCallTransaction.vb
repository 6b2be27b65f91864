' Writes rows into the CallTransaction table through parameterized SQL commands, in three families
' of overloads. One family opens and closes its own connection, one runs on a connection the
' caller supplies, and one also enlists in a caller's SqlTransaction. Each family has a form that
' lets the database assign CallTransactionID and reads it back with SELECT @@Identity on the same
' connection, and a form that writes an explicit ID. The row-based variants read values from a
' clsRalbetoDrCallTransaction by the field-name constants, and the auto-key ones store the new ID
' back into that row. Every method rethrows ThreadAbortException unchanged and wraps any other
' failure in an ApplicationException.
Partial Friend NotInheritable Class clsRalbetoDbCallTransaction

    ''' <summary>
    ''' Column names double as indexer keys into clsRalbetoDrCallTransaction rows in the row-based
    ''' methods, so renaming one here changes which row column is read or written. The paired
    ''' FieldType constants record each column's SqlDbType, but the methods below repeat those types
    ''' literally in Parameters.Add instead of reading these constants, so a type change has to be
    ''' made in both places.
    ''' </summary>
    Public Const FieldNameCallTransactionID As String = "CallTransactionID"
    Public Const FieldTypeCallTransactionID As SqlDbType = SqlDbType.Int
    Public Const FieldNameCallDate As String = "CallDate"
    Public Const FieldTypeCallDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameCallCompleted As String = "CallCompleted"
    Public Const FieldTypeCallCompleted As SqlDbType = SqlDbType.Bit
    Public Const FieldNameCallNote As String = "CallNote"
    Public Const FieldTypeCallNote As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameCallOrder As String = "CallOrder"
    Public Const FieldTypeCallOrder As SqlDbType = SqlDbType.Bit
    Public Const FieldNameEmployeeID As String = "EmployeeID"
    Public Const FieldTypeEmployeeID As SqlDbType = SqlDbType.Int
    Public Const FieldNameCompanyContactID As String = "CompanyContactID"
    Public Const FieldTypeCompanyContactID As SqlDbType = SqlDbType.Int

    ''' <summary>
    ''' Opens its own connection, inserts one row with the ID left to the database, and returns the
    ''' generated CallTransactionID. No transaction is involved, so the row is committed as soon as
    ''' ExecuteNonQuery finishes, before the ID is read.
    ''' </summary>
    Friend Overloads Shared Function Insert(dtCallDate As DateTime, blnCallCompleted As Boolean, strCallNote As String, blnCallOrder As Boolean, intEmployeeID As Integer, intCompanyContactID As Integer) As Integer

        Try

            ' Both lists omit CallTransactionID so the identity column fills it; the six column
            ' names must line up position by position with the six placeholders in VALUES.
            Const strSQL As String = "INSERT INTO [CallTransaction] ([CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                     " VALUES (@CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID)"

            ' The connection string comes from modGlobals.Connection.RalbetoConnectionString; the
            ' Using block disposes the connection even when an exception leaves the block early.
            Using scConnectionRalbeto As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnectionRalbeto.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnectionRalbeto)

                    ' Each command waits at most 15 seconds before SqlClient raises a timeout,
                    ' which the generic Catch below then wraps.
                    cmdToExecute.CommandTimeout = 15
                    ' Parameter names must match the @ placeholders in strSQL exactly; the types
                    ' follow the FieldType constants, so the date goes as DateTime and the two
                    ' Booleans go as Bit, with True sent as 1.
                    cmdToExecute.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = dtCallDate
                    cmdToExecute.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = blnCallCompleted
                    cmdToExecute.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = strCallNote
                    cmdToExecute.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = blnCallOrder
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    cmdToExecute.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID

                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' The identity is read with a second command on the same open connection because
                ' @@Identity belongs to the session; a fresh connection would not see the value
                ' produced by the insert above. It reports the last identity generated in that
                ' session in any scope.
                Using cmdToExecuteIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnectionRalbeto)
                    cmdToExecuteIdentity.CommandTimeout = 15

                    ' SqlClient returns @@Identity as a numeric value (a Decimal), which CInt
                    ' narrows to Integer. For example, 1042D becomes 1042, while a value above
                    ' Integer.MaxValue would raise an OverflowException that the Catch wraps.
                    Insert = CInt(cmdToExecuteIdentity.ExecuteScalar())

                End Using
                ' Close returns the connection to the pool on the success path; End Using still
                ' disposes it when an exception skips this line.
                scConnectionRalbeto.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' ThreadAbortException is rethrown as is, so an aborting thread is not turned into an
            ' ApplicationException and outer handlers still see its real type.
            Throw

        Catch ex As Exception

            ' Every other failure, whether from the connection, the SQL, a timeout or a cast, is
            ' rethrown with the method and table name prefixed to the original message, and the
            ' original stays available as InnerException.
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Insert: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Writes a row with a caller-chosen CallTransactionID on a private connection and returns
    ''' nothing, since the caller already knows the ID.
    ''' </summary>
    Friend Overloads Shared Sub Insert(intCallTransactionID As Integer, dtCallDate As DateTime, blnCallCompleted As Boolean, strCallNote As String, blnCallOrder As Boolean, intEmployeeID As Integer, intCompanyContactID As Integer)

        Try

            ' SET IDENTITY_INSERT ON lets the batch supply a value for the identity column, and
            ' OFF restores automatic numbering. All three statements travel in one command, so
            ' both settings apply to the same session as the insert.
            Const strSQL As String = "SET IDENTITY_INSERT [CallTransaction] ON; INSERT INTO [CallTransaction] ([CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                     " VALUES (@CallTransactionID, @CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID); SET IDENTITY_INSERT [CallTransaction] OFF"

            Using scConnectionRalbeto As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnectionRalbeto.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnectionRalbeto)

                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.Add("@CallTransactionID", SqlDbType.Int).Value = intCallTransactionID
                    cmdToExecute.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = dtCallDate
                    cmdToExecute.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = blnCallCompleted
                    cmdToExecute.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = strCallNote
                    cmdToExecute.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = blnCallOrder
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    cmdToExecute.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID

                    cmdToExecute.ExecuteNonQuery()

                End Using
                scConnectionRalbeto.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbCallTransaction.Insert: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the first Insert: takes the values from drRow by column name,
    ''' inserts them, and writes the new identity back into drRow's CallTransactionID column, so the
    ''' caller reads the key from the row instead of from a return value.
    ''' </summary>
    Friend Overloads Shared Sub InsertAutoKeys(drRow As clsRalbetoDbCallTransaction.clsRalbetoDrCallTransaction)

        Try

            Const strSQL As String = "INSERT INTO [CallTransaction] ([CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                        " VALUES (@CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID)"

            Using scConnectionRalbeto As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnectionRalbeto.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnectionRalbeto)
                    cmdToExecute.CommandTimeout = 15
                    ' Whatever the row's indexer returns for each column name is sent unchanged as
                    ' that parameter's value, with no conversion here.
                    cmdToExecute.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = drRow(FieldNameCallDate)
                    cmdToExecute.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = drRow(FieldNameCallCompleted)
                    cmdToExecute.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = drRow(FieldNameCallNote)
                    cmdToExecute.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = drRow(FieldNameCallOrder)
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                    cmdToExecute.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = drRow(FieldNameCompanyContactID)

                    cmdToExecute.ExecuteNonQuery()
                End Using

                Using cmdToExecuteIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnectionRalbeto)

                    cmdToExecuteIdentity.CommandTimeout = 15
                    ' The raw scalar is stored without the CInt narrowing that the Insert
                    ' functions apply, so any conversion is left to the row's column.
                    drRow(FieldNameCallTransactionID) = cmdToExecuteIdentity.ExecuteScalar()
                End Using

                scConnectionRalbeto.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbCallTransaction.InsertAutoKeys: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the explicit-ID Insert: the ID is read from drRow's
    ''' CallTransactionID column instead of a parameter, and nothing is written back to the row.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(drRow As clsRalbetoDbCallTransaction.clsRalbetoDrCallTransaction)

        Try

            Const strSQL As String = "SET IDENTITY_INSERT [CallTransaction] ON; INSERT INTO [CallTransaction] ([CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                        " VALUES (@CallTransactionID, @CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID); SET IDENTITY_INSERT [CallTransaction] OFF"

            Using scConnectionRalbeto As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnectionRalbeto.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnectionRalbeto)
                    cmdToExecute.CommandTimeout = 15
                    ' drRow must already hold the desired key here, because the identity column is
                    ' written directly while IDENTITY_INSERT is on.
                    cmdToExecute.Parameters.Add("@CallTransactionID", SqlDbType.Int).Value = drRow(FieldNameCallTransactionID)
                    cmdToExecute.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = drRow(FieldNameCallDate)
                    cmdToExecute.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = drRow(FieldNameCallCompleted)
                    cmdToExecute.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = drRow(FieldNameCallNote)
                    cmdToExecute.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = drRow(FieldNameCallOrder)
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                    cmdToExecute.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = drRow(FieldNameCompanyContactID)

                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnectionRalbeto.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbCallTransaction.Insert: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same auto-key insert as the first Insert, but on a connection the caller owns. That
    ''' connection must already be open and is neither opened nor closed here, so the caller can run
    ''' several inserts on one session.
    ''' </summary>
    Friend Overloads Shared Function Insert(scConnection As SqlClient.SqlConnection, dtCallDate As DateTime, blnCallCompleted As Boolean, strCallNote As String, blnCallOrder As Boolean, intEmployeeID As Integer, intCompanyContactID As Integer) As Integer

        Try

            Const strSQL As String = "INSERT INTO [CallTransaction] ([CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                     " VALUES (@CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID)"

            Using scToCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scToCommand.CommandTimeout = 15
                scToCommand.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = dtCallDate
                scToCommand.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = blnCallCompleted
                scToCommand.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = strCallNote
                scToCommand.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = blnCallOrder
                scToCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                scToCommand.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID

                scToCommand.ExecuteNonQuery()

            End Using

            ' Runs on scConnection because the identity produced by the insert above is visible
            ' only to that connection's session.
            Using cmdToExecuteIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                cmdToExecuteIdentity.CommandTimeout = 15

                Insert = CInt(cmdToExecuteIdentity.ExecuteScalar())

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbCallTransaction.Insert: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Unlike the connection-owning explicit-ID overload, this batch does not toggle
    ''' IDENTITY_INSERT. Inserting an explicit CallTransactionID into an identity column therefore
    ''' works only if the caller's session has already turned it on for CallTransaction.
    ''' </summary>
    Friend Overloads Shared Sub Insert(scConnection As SqlClient.SqlConnection, intCallTransactionID As Integer, dtCallDate As DateTime, blnCallCompleted As Boolean, strCallNote As String, blnCallOrder As Boolean, intEmployeeID As Integer, intCompanyContactID As Integer)

        Try

            Const strSQL As String = "INSERT INTO [CallTransaction] ([CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                     " VALUES (@CallTransactionID, @CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID)"

            Using scToCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scToCommand.CommandTimeout = 15
                scToCommand.Parameters.Add("@CallTransactionID", SqlDbType.Int).Value = intCallTransactionID
                scToCommand.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = dtCallDate
                scToCommand.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = blnCallCompleted
                scToCommand.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = strCallNote
                scToCommand.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = blnCallOrder
                scToCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                scToCommand.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID

                scToCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbCallTransaction.Insert: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection form of InsertAutoKeys: the values come from drRow, and the new ID lands
    ''' in drRow's CallTransactionID column.
    ''' </summary>
    Friend Overloads Shared Sub InsertAutoKeys(scConnection As SqlClient.SqlConnection, drRow As clsRalbetoDbCallTransaction.clsRalbetoDrCallTransaction)

        Try

            Const strSQL As String = "INSERT INTO [CallTransaction] ([CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                        " VALUES (@CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID)"

            Using scToCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scToCommand.CommandTimeout = 15
                scToCommand.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = drRow(FieldNameCallDate)
                scToCommand.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = drRow(FieldNameCallCompleted)
                scToCommand.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = drRow(FieldNameCallNote)
                scToCommand.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = drRow(FieldNameCallOrder)
                scToCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scToCommand.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = drRow(FieldNameCompanyContactID)

                scToCommand.ExecuteNonQuery()
            End Using

            ' Reuses the variable name in a new Using block after the insert command has been
            ' disposed; the identity query must share scConnection to see the session value from
            ' the insert.
            Using scToCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                scToCommand.CommandTimeout = 15
                drRow(FieldNameCallTransactionID) = scToCommand.ExecuteScalar()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbCallTransaction.InsertAutoKeys: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection form of InsertManualKeys. As with the matching Insert, IDENTITY_INSERT
    ''' must already be enabled on scConnection's session when the key column is an identity.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, drRow As clsRalbetoDbCallTransaction.clsRalbetoDrCallTransaction)

        Try

            Const strSQL As String = "INSERT INTO [CallTransaction] ([CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                        " VALUES (@CallTransactionID, @CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID)"

            Using scToCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scToCommand.CommandTimeout = 15
                scToCommand.Parameters.Add("@CallTransactionID", SqlDbType.Int).Value = drRow(FieldNameCallTransactionID)
                scToCommand.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = drRow(FieldNameCallDate)
                scToCommand.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = drRow(FieldNameCallCompleted)
                scToCommand.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = drRow(FieldNameCallNote)
                scToCommand.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = drRow(FieldNameCallOrder)
                scToCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scToCommand.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = drRow(FieldNameCompanyContactID)

                scToCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbCallTransaction.Insert: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Overloads Shared Function Insert(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, dtCallDate As DateTime, blnCallCompleted As Boolean, strCallNote As String, blnCallOrder As Boolean, intEmployeeID As Integer, intCompanyContactID As Integer) As Integer

        Try

            Const strSQL As String = "INSERT INTO [CallTransaction] ([CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                     " VALUES (@CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID)"

            ' SqlClient requires every command on a connection with an open local transaction to
            ' carry that transaction; passing stTransaction here and on the identity command meets
            ' that requirement.
            Using scToCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scToCommand.CommandTimeout = 15
                scToCommand.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = dtCallDate
                scToCommand.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = blnCallCompleted
                scToCommand.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = strCallNote
                scToCommand.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = blnCallOrder
                scToCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                scToCommand.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID

                scToCommand.ExecuteNonQuery()

            End Using

            Using cmdToExecuteIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdToExecuteIdentity.CommandTimeout = 15

                Insert = CInt(cmdToExecuteIdentity.ExecuteScalar())

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Wrapping the error does not roll back stTransaction; the caller has to do that after
            ' catching the ApplicationException.
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Insert: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Transactional explicit-ID insert. IDENTITY_INSERT is not set here, so if CallTransactionID
    ''' is an identity column the caller must enable it on the same session before calling.
    ''' </summary>
    Friend Overloads Shared Sub Insert(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intCallTransactionID As Integer, dtCallDate As DateTime, blnCallCompleted As Boolean, strCallNote As String, blnCallOrder As Boolean, intEmployeeID As Integer, intCompanyContactID As Integer)

        Try

            Const strSQL As String = "INSERT INTO [CallTransaction] ([CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                     " VALUES (@CallTransactionID, @CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID)"

            Using scToCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scToCommand.CommandTimeout = 15
                scToCommand.Parameters.Add("@CallTransactionID", SqlDbType.Int).Value = intCallTransactionID
                scToCommand.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = dtCallDate
                scToCommand.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = blnCallCompleted
                scToCommand.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = strCallNote
                scToCommand.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = blnCallOrder
                scToCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                scToCommand.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID

                scToCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbCallTransaction.Insert: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transactional form of InsertAutoKeys: drRow receives the new ID before anything is
    ''' committed. If the caller then rolls back stTransaction, the row still holds an ID that no
    ''' longer exists in the table.
    ''' </summary>
    Friend Overloads Shared Sub InsertAutoKeys(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsRalbetoDbCallTransaction.clsRalbetoDrCallTransaction)

        Try

            Const strSQL As String = "INSERT INTO [CallTransaction] ([CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID])" & _
                                        " VALUES (@CallDate, @CallCompleted, @CallNote, @CallOrder, @EmployeeID, @CompanyContactID)"

            Using scToCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scToCommand.CommandTimeout = 15
                scToCommand.Parameters.Add("@CallDate", SqlDbType.DateTime).Value = drRow(FieldNameCallDate)
                scToCommand.Parameters.Add("@CallCompleted", SqlDbType.Bit).Value = drRow(FieldNameCallCompleted)
                scToCommand.Parameters.Add("@CallNote", SqlDbType.VarChar).Value = drRow(FieldNameCallNote)
                scToCommand.Parameters.Add("@CallOrder", SqlDbType.Bit).Value = drRow(FieldNameCallOrder)
                scToCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scToCommand.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = drRow(FieldNameCompanyContactID)

                scToCommand.ExecuteNonQuery()
            End Using

            ' The identity read is enlisted in stTransaction for the same reason as the insert
            ' command, and it shares scConnection so that it sees the session's new value.
            Using scToCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scToCommand.CommandTimeout = 15
                drRow(FieldNameCallTransactionID) = scToCommand.ExecuteScalar()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbCallTransaction.InsertAutoKeys: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)

        End Try

    End Sub

End Class
