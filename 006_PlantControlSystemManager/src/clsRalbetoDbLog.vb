' Writes rows to the Log table in the database reached through Connection.RalbetoConnectionString,
' using parameterized INSERT and UPDATE statements. Insert operations come in three forms: one
' that opens and closes its own connection, one that runs on a caller's open connection, and one
' that also enlists a caller's transaction; Update has only the own-connection form. Values are
' passed either as separate arguments or read from a clsRalbetoDrLog row by the column-name
' constants. Auto-key inserts let the database assign fldLogID and read it back with SELECT
' @@Identity on the same connection, then return it or write it into the row; manual-key inserts
' send fldLogID explicitly. Every method rethrows ThreadAbortException unchanged and wraps any
' other failure in an ApplicationException that names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbLog
    
    ''' <summary>
    ''' Column names and SQL types of the Log table. The names also index clsRalbetoDrLog rows through
    ''' drRow.Item, so a renamed column must be changed here and in the row alike.
    ''' </summary>
    Public Const FieldNamefldLogID As String = "fldLogID"
    ''' <summary>
    ''' Each FieldType constant records the column's SQL type, but the commands below pass their own
    ''' SqlDbType literals to Parameters.Add, so changing a column type means editing both these
    ''' constants and every matching Parameters.Add call.
    ''' </summary>
    Public Const FieldTypefldLogID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldLogDateTime As String = "fldLogDateTime"
    ''' <summary>
    ''' SQL datetime cannot hold DateTime.MinValue and stores time in steps of about a third of a
    ''' millisecond, so an unset .NET date fails on insert or update, and a value read back may
    ''' differ slightly from the one sent.
    ''' </summary>
    Public Const FieldTypefldLogDateTime As SqlDbType = SqlDbType.DateTime
    Public Const FieldNamefldLogTypeID As String = "fldLogTypeID"
    Public Const FieldTypefldLogTypeID As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldLogDescription As String = "fldLogDescription"
    ''' <summary>
    ''' VarChar parameters are added without a size, so ADO.NET sizes each one from its value;
    ''' varchar is not Unicode, so characters outside the database code page may not survive the
    ''' round trip.
    ''' </summary>
    Public Const FieldTypefldLogDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameEmployeeID As String = "EmployeeID"
    Public Const FieldTypeEmployeeID As SqlDbType = SqlDbType.Int

#Region "Default (Ralbeto)"
    ''' <returns>fldLogID</returns>
    Friend Shared Function Insert(ByVal dtfldLogDateTime As DateTime, ByVal intfldLogTypeID As Int32, ByVal strfldLogDescription As String, ByVal intEmployeeID As Int32) As Int64
        ' Opens its own connection and inserts one row without fldLogID so the database assigns
        ' it. It then reads that value back with SELECT @@Identity on the same still-open
        ' connection and returns it; the connection is closed before the method returns.
        Try
            'Return value is the @@Identity
            Dim lngReturnValue As Int64
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            Using scSqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scSqlConnection)
                    ' CommandTimeout is in seconds; 15 is half the ADO.NET default of 30, so a
                    ' blocked Log table shows up sooner as a timeout, which is wrapped by the
                    ' catch below.
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                    cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                    ' A Nothing description leaves the parameter value null, which ADO.NET treats
                    ' as not supplied and rejects; pass DBNull.Value to store SQL NULL.
                    cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = strfldLogDescription
                    cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    ' The affected-row count is discarded, so a failure shows up only as an
                    ' exception.
                    cmCommand.ExecuteNonQuery()
                End Using
                'Get the @@Identity
                Using cmCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scSqlConnection)
                    ' @@Identity belongs to the session, not the statement, so it must run on the
                    ' same connection as the insert. It also picks up identities created by
                    ' triggers: if the Log row gets 42 and a trigger writes row 7 to another
                    ' identity table, 7 is returned.
                    cmCommand.CommandTimeout = 15
                    ' SQL Server returns @@Identity as numeric, which arrives as Decimal, and CLng
                    ' turns 42D into 42L. If no identity was generated in the session, the result
                    ' is DBNull, CLng throws, and the generic catch wraps the error.
                    lngReturnValue = CLng(cmCommand.ExecuteScalar)
                End Using
                'Close the connection
                scSqlConnection.Close()
            End Using
            Return lngReturnValue
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is passed through unwrapped so an abort is not reported as a
            ' data error; the runtime would raise it again at the end of the catch anyway.
            Throw
        Catch ex As Exception
            ' Other failures, such as connection, constraint or timeout errors, are rewrapped with
            ' the method and table name in the message, and the original is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbLog.Insert: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen fldLogID on its own connection. It returns nothing
    ''' because the caller already knows the key.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldLogID As Int64, ByVal dtfldLogDateTime As DateTime, ByVal intfldLogTypeID As Int32, ByVal strfldLogDescription As String, ByVal intEmployeeID As Int32)
        Try
            ' IDENTITY_INSERT is switched on and off within the same batch because the setting
            ' belongs to the session and an explicit value for the identity column is rejected
            ' without it; only one table per session can have it on at a time.
            Const strSqlStatement As String = "SET IDENTITY_INSERT [Log] ON; INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogID, @fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID); SET IDENTITY_INSERT [Log] OFF"
            Using scSqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scSqlConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                    cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                    cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                    cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = strfldLogDescription
                    cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    cmCommand.ExecuteNonQuery()
                End Using
                'Close the connection
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Insert: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based version of the own-connection auto-key insert. It reads the four non-key values
    ''' from drRow by column name and, after the insert, writes the generated fldLogID back into
    ''' drRow instead of returning it.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrLog)
        Try
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            Using scSqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scSqlConnection)
                    cmCommand.CommandTimeout = 15
                    ' drRow.Item values are passed as objects, so a DBNull in the row sends SQL
                    ' NULL, and each value must convert to the parameter's SqlDbType when the
                    ' command executes.
                    cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldLogDateTime)
                    cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldLogTypeID)
                    cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLogDescription)
                    cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                    cmCommand.ExecuteNonQuery()
                End Using
                'Get the @@Identity
                Using cmCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scSqlConnection)
                    cmCommand.CommandTimeout = 15
                    ' Unlike Insert, no CLng is applied here, so drRow.Item receives the Decimal
                    ' from ExecuteScalar as it is, or DBNull if no identity was generated in the
                    ' session.
                    drRow.Item(FieldNamefldLogID) = cmCommand.ExecuteScalar
                End Using
                'Close the connection
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.InsertAutoKeys: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based manual-key insert on its own connection. fldLogID is taken from drRow, so the row
    ''' must already hold the key, and nothing is written back to it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrLog)
        Try
            ' Uses the same IDENTITY_INSERT ON/OFF wrapping as the own-connection manual Insert,
            ' because an explicit fldLogID is sent.
            Const strSqlStatement As String = "SET IDENTITY_INSERT [Log] ON; INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogID, @fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID); SET IDENTITY_INSERT [Log] OFF"
            Using scSqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scSqlConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLogID)
                    cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldLogDateTime)
                    cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldLogTypeID)
                    cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLogDescription)
                    cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                    cmCommand.ExecuteNonQuery()
                End Using
                'Close the connection
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Insert: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Overload (Ralbeto Connection)"
    ''' <returns>fldLogID</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal dtfldLogDateTime As DateTime, ByVal intfldLogTypeID As Int32, ByVal strfldLogDescription As String, ByVal intEmployeeID As Int32) As Int64
        ' Runs on a connection that the caller owns and must already have opened; this method
        ' neither opens, closes nor disposes it. Several calls can therefore share one connection,
        ' and the @@Identity read sees this insert because it runs in that same session.
        Try
            'Return value is the @@Identity
            Dim lngReturnValue As Int64
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            ' No transaction is passed, so the statement runs in autocommit. If the caller has a
            ' transaction pending on scConnection, executing without it raises
            ' InvalidOperationException; use the transaction overloads in that case.
            Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = strfldLogDescription
                cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                cmCommand.ExecuteNonQuery()
            End Using
            'Get the @@Identity
            Using cmCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmCommand.CommandTimeout = 15
                lngReturnValue = CLng(cmCommand.ExecuteScalar)
            End Using
            Return lngReturnValue
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Insert: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldLogID As Int64, ByVal dtfldLogDateTime As DateTime, ByVal intfldLogTypeID As Int32, ByVal strfldLogDescription As String, ByVal intEmployeeID As Int32)
        Try
            ' Unlike the own-connection version, this statement does not switch IDENTITY_INSERT.
            ' The caller must already have run SET IDENTITY_INSERT [Log] ON on scConnection for an
            ' explicit fldLogID to be accepted, and must turn it off afterwards.
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogID, @fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = strfldLogDescription
                cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Insert: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection. The generated key is written into
    ''' drRow the same way as in the own-connection InsertAutoKeys, as an unconverted scalar.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrLog)
        Try
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldLogDateTime)
                cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldLogTypeID)
                cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLogDescription)
                cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                cmCommand.ExecuteNonQuery()
            End Using
            'Get the @@Identity
            Using cmCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmCommand.CommandTimeout = 15
                drRow.Item(FieldNamefldLogID) = cmCommand.ExecuteScalar
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.InsertAutoKeys: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrLog)
        Try
            ' fldLogID is read from drRow. As with the connection-based Insert, IDENTITY_INSERT
            ' must already be on for this session, because this batch does not set it.
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogID, @fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLogID)
                cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldLogDateTime)
                cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldLogTypeID)
                cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLogDescription)
                cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Insert: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Overload (Ralbeto Connection, Ralbeto Transaction)"
    ''' <returns>fldLogID</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal dtfldLogDateTime As DateTime, ByVal intfldLogTypeID As Int32, ByVal strfldLogDescription As String, ByVal intEmployeeID As Int32) As Int64
        ' Works like the connection-based form, but both commands enlist stTransaction, which must
        ' belong to scConnection; committing or rolling back is left to the caller.
        Try
            'Return value is the @@Identity
            Dim lngReturnValue As Int64
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            ' SqlCommand requires the pending transaction to be set on every command run on that
            ' connection, so both the insert and the @@Identity read receive stTransaction.
            Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = strfldLogDescription
                cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                cmCommand.ExecuteNonQuery()
            End Using
            'Get the @@Identity
            Using cmCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                lngReturnValue = CLng(cmCommand.ExecuteScalar)
            End Using
            ' If the caller later rolls back, the returned key refers to no row, and SQL Server
            ' does not give back the consumed identity value, so the next insert skips it.
            Return lngReturnValue
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Insert: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Int64, ByVal dtfldLogDateTime As DateTime, ByVal intfldLogTypeID As Int32, ByVal strfldLogDescription As String, ByVal intEmployeeID As Int32)
        Try
            ' Manual-key insert inside the caller's transaction. IDENTITY_INSERT must already be
            ' on for scConnection; it is a session setting, so a rollback does not switch it off.
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogID, @fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = strfldLogDescription
                cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Insert: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert inside the caller's transaction. If the transaction rolls back,
    ''' drRow still holds the key written below even though no Log row keeps it.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrLog)
        Try
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldLogDateTime)
                cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldLogTypeID)
                cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLogDescription)
                cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                cmCommand.ExecuteNonQuery()
            End Using
            'Get the @@Identity
            Using cmCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                drRow.Item(FieldNamefldLogID) = cmCommand.ExecuteScalar
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.InsertAutoKeys: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based manual-key insert inside the caller's transaction. drRow must hold fldLogID, and
    ''' IDENTITY_INSERT must be on for this session beforehand.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrLog)
        Try
            Const strSqlStatement As String = "INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID]) VALUES (@fldLogID, @fldLogDateTime, @fldLogTypeID, @fldLogDescription, @EmployeeID)"
            Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLogID)
                cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldLogDateTime)
                cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldLogTypeID)
                cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLogDescription)
                cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Insert: Error inserting record to table ""Log"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Default (Ralbeto)"
    ''' <summary>
    ''' Overwrites all four non-key columns of the row whose fldLogID matches, using its own
    ''' connection. There is no partial update, so callers must pass the current values of any
    ''' fields they do not mean to change.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldLogID As Int64, ByVal dtfldLogDateTime As DateTime, ByVal intfldLogTypeID As Int32, ByVal strfldLogDescription As String, ByVal intEmployeeID As Int32)
        Try
            ' If no row has that fldLogID, the UPDATE affects zero rows; because the count from
            ' ExecuteNonQuery is ignored, no error is raised.
            Const strSqlStatement As String = "UPDATE [Log] SET [fldLogDateTime] = @fldLogDateTime, [fldLogTypeID] = @fldLogTypeID, [fldLogDescription] = @fldLogDescription, [EmployeeID] = @EmployeeID WHERE [fldLogID] = @fldLogID"
            Using scSqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scSqlConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                    cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                    cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                    cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = strfldLogDescription
                    cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    cmCommand.ExecuteNonQuery()
                End Using
                'Close the connection
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based Update that reads the key and all four values from drRow by column name, so the
    ''' row's fldLogID must identify the existing record; drRow itself is not modified.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrLog)
        Try
            Const strSqlStatement As String = "UPDATE [Log] SET [fldLogDateTime] = @fldLogDateTime, [fldLogTypeID] = @fldLogTypeID, [fldLogDescription] = @fldLogDescription, [EmployeeID] = @EmployeeID WHERE [fldLogID] = @fldLogID"
            Using scSqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSqlStatement, scSqlConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLogID)
                    cmCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldLogDateTime)
                    cmCommand.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldLogTypeID)
                    cmCommand.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLogDescription)
                    cmCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                    cmCommand.ExecuteNonQuery()
                End Using
                'Close the connection
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
