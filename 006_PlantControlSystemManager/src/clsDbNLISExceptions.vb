' Writes single rows to the SQL Server table NLISExceptions in three connection modes: with its
' own short-lived connection built from Connection.PcsConnectionString, with a connection the
' caller has already opened, or with the caller's connection plus a SqlTransaction. Values come
' either as separate typed arguments or from a clsDrNLISExceptions row read through the class's
' FieldName constants. Inserts that let the server pick the key then run SELECT @@Identity on the
' same connection and either return the key or store it in the row. Inserts that supply the key
' send fldNLISExceptionID explicitly. Any failure other than a thread abort is rethrown as an
' ApplicationException that carries the table name and keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbNLISExceptions

    ''' <summary>
    ''' Per-column SQL types of NLISExceptions: the key is BigInt, which maps to VB Long as used by
    ''' the lng parameters and the Long return values. The date is DateTime, and the other five
    ''' columns are VarChar.
    ''' </summary>
    Public Const FieldTypefldNLISExceptionID As SqlDbType = SqlDbType.BigInt

    Public Const FieldTypefldNLISExceptionType As SqlDbType = SqlDbType.VarChar

    Public Const FieldTypefldNLISExceptionNLISID As SqlDbType = SqlDbType.VarChar

    Public Const FieldTypefldNLISExceptionRFID As SqlDbType = SqlDbType.VarChar

    Public Const FieldTypefldNLISExceptionStatusCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldTypefldNLISExceptionProgramCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldTypefldNLISExceptionDate As SqlDbType = SqlDbType.DateTime

#Region "Insert One-Record Method"

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '
    ' Name:         Insert
    '
    ' Returns:      The new record's ID.
    '
    ' Description:  One-step method to establish a connection and insert a record 
    '               to table "NLISExceptions".
    '
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Friend Overloads Shared Function Insert(ByVal strfldNLISExceptionType As String, _
                               ByVal strfldNLISExceptionNLISID As String, _
                               ByVal strfldNLISExceptionRFID As String, _
                               ByVal strfldNLISExceptionStatusCode As String, _
                               ByVal strfldNLISExceptionProgramCode As String, _
                               ByVal dtfldNLISExceptionDate As Date) As Long
        ' Needs two round trips on one connection. The INSERT leaves fldNLISExceptionID out so the
        ' server assigns it, and a second command then reads that value back before the connection
        ' is closed.
        Dim strSql As String

        Try
            ' The column list and the VALUES list must stay in the same order, and every @name
            ' here must match a Parameters.Add call below. A placeholder with no matching
            ' parameter makes SQL Server reject the statement.
            strSql = "INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, " & _
                     "@fldNLISExceptionProgramCode, " & _
                     "@fldNLISExceptionDate)"

            ' The connection is opened for this one call only. The Using block disposes it even
            ' when a step throws, so a failure never leaves it open.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    ' The timeout is in seconds and applies to each command on its own, so the
                    ' INSERT and the identity read can each take up to 30 seconds.
                    cmdToExecute.CommandTimeout = 30
                    ' No size is given for VarChar, so SqlClient takes the length from the string
                    ' itself. A Nothing string is sent as a parameter that was never supplied,
                    ' which SQL Server rejects, so every string argument must be non-Nothing for
                    ' the insert to succeed.
                    cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = strfldNLISExceptionType
                    cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = strfldNLISExceptionNLISID
                    cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = strfldNLISExceptionRFID
                    cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = strfldNLISExceptionStatusCode
                    cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = strfldNLISExceptionProgramCode
                    ' A Date left at its default value lies below the earliest value SQL Server
                    ' datetime accepts. Such a value fails when the command runs and surfaces as
                    ' the wrapped ApplicationException below.
                    cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = dtfldNLISExceptionDate
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' @@Identity is tracked per session, so this read only sees the new key because it
                ' runs on the same open connection as the INSERT. It must come before the
                ' connection is closed.
                Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' ExecuteScalar returns the identity as a Decimal, and CLng turns it into the
                    ' Long result. For example, if the row was given identity 42, the Decimal 42
                    ' becomes 42. A DBNull here would make CLng throw, and that error is wrapped
                    ' like any other.
                    Insert = CLng(cmdToExecute.ExecuteScalar())
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrowing with a bare Throw lets a thread abort pass through unchanged. Without
            ' this clause it would be caught by the general handler below and disguised as an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other error is wrapped, with the original kept as InnerException so callers
            ' can still find the SQL error number and stack.
            Throw New ApplicationException( _
                "clsDbNLISExceptions.Insert: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row whose key is chosen by the caller rather than the server, so nothing is read
    ''' back and the method returns no value.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal lngfldNLISExceptionID As Long, _
                               ByVal strfldNLISExceptionType As String, _
                               ByVal strfldNLISExceptionNLISID As String, _
                               ByVal strfldNLISExceptionRFID As String, _
                               ByVal strfldNLISExceptionStatusCode As String, _
                               ByVal strfldNLISExceptionProgramCode As String, _
                               ByVal dtfldNLISExceptionDate As Date)
        Dim strSql As String

        Try
            ' The three statements go as one batch in one session, because IDENTITY_INSERT applies
            ' per session and to only one table at a time. If the explicit key is larger than the
            ' table's current identity value, SQL Server moves its seed up to that value. For
            ' example, inserting 500 when the last key was 42 makes the next server-assigned key
            ' follow 500.
            strSql = "SET IDENTITY_INSERT [NLISExceptions] ON; INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionID], " & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionID, " & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, @fldNLISExceptionProgramCode, @fldNLISExceptionDate); SET IDENTITY_INSERT [NLISExceptions] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The key is sent as BigInt from a Long, so the full 64-bit range passes
                    ' through without conversion.
                    cmdToExecute.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = lngfldNLISExceptionID
                    cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = strfldNLISExceptionType
                    cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = strfldNLISExceptionNLISID
                    cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = strfldNLISExceptionRFID
                    cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = strfldNLISExceptionStatusCode
                    cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = strfldNLISExceptionProgramCode
                    cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = dtfldNLISExceptionDate
                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbNLISExceptions.Insert: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same insert as the Function overload above, but the values are read from a row object, and
    ''' the server-assigned key is written back into that row instead of being returned. The caller
    ''' sees the new key by reading the row after the call.
    ''' </summary>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal drRow As clsDrNLISExceptions)
        Dim strSql As String

        Try
            strSql = "INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, " & _
                     "@fldNLISExceptionProgramCode, " & _
                     "@fldNLISExceptionDate)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Each value is taken from the row by its FieldName constant and sent as it
                    ' is. An item holding DBNull.Value is sent as SQL NULL, while a Nothing item
                    ' counts as a missing parameter.
                    cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionType)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionNLISID)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionRFID)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionStatusCode)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionProgramCode)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldNLISExceptionDate)
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' This read must follow the INSERT on the same open connection for @@Identity to
                ' refer to this row's key.
                Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The scalar is stored exactly as ExecuteScalar returned it, with no CLng
                    ' here, so any conversion to the key's type happens in the row's Item setter.
                    drRow.Item(FieldNamefldNLISExceptionID) = cmdToExecute.ExecuteScalar()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbNLISExceptions.InsertAutoKeys: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a row with the key already present in the row object, using the same IDENTITY_INSERT
    ''' batch as the explicit-key Insert. The row is read but not modified.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsDrNLISExceptions)
        Dim strSql As String

        Try
            strSql = "SET IDENTITY_INSERT [NLISExceptions] ON; INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionID], " & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionID, " & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, " & _
                     "@fldNLISExceptionProgramCode, " & _
                     "@fldNLISExceptionDate); SET IDENTITY_INSERT [NLISExceptions] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The key comes from the row rather than from the server, so the row must hold
                    ' a key value before the call. A DBNull there would be sent as NULL for the
                    ' key column.
                    cmdToExecute.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldNLISExceptionID)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionType)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionNLISID)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionRFID)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionStatusCode)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionProgramCode)
                    cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldNLISExceptionDate)
                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbNLISExceptions.Insert: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Insert One-Record SqlConnection-Required Method"

    ''' <summary>
    ''' Same two-step insert as the own-connection version, but on a connection the caller owns.
    ''' That connection must already be open, and it is neither opened nor closed here, so it stays
    ''' open for the caller's further work.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, _
                               ByVal strfldNLISExceptionType As String, _
                               ByVal strfldNLISExceptionNLISID As String, _
                               ByVal strfldNLISExceptionRFID As String, _
                               ByVal strfldNLISExceptionStatusCode As String, _
                               ByVal strfldNLISExceptionProgramCode As String, _
                               ByVal dtfldNLISExceptionDate As Date) As Long
        Dim strSql As String

        Try
            strSql = "INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, " & _
                     "@fldNLISExceptionProgramCode, " & _
                     "@fldNLISExceptionDate)"

            ' Without a transaction argument, this command only works when the connection has no
            ' pending local transaction. Callers that hold one must use the transaction overloads
            ' instead.
            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = strfldNLISExceptionType
                cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = strfldNLISExceptionNLISID
                cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = strfldNLISExceptionRFID
                cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = strfldNLISExceptionStatusCode
                cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = strfldNLISExceptionProgramCode
                cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = dtfldNLISExceptionDate
                cmdToExecute.ExecuteNonQuery()
            End Using

            ' The caller's connection is its session, so @@Identity returns the last identity
            ' generated on that connection. Here that is this INSERT, since both commands run back
            ' to back inside this method.
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Converted with CLng exactly as in the own-connection overload: the Decimal
                ' identity becomes the Long result.
                Insert = CLng(cmdToExecute.ExecuteScalar())
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbNLISExceptions.Insert: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Sends an explicit key on the caller's connection without switching IDENTITY_INSERT. The
    ''' caller must already have run SET IDENTITY_INSERT [NLISExceptions] ON on that same
    ''' connection, and turn it OFF afterwards, or SQL Server refuses the value for the identity
    ''' column.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
                               ByVal lngfldNLISExceptionID As Long, _
                               ByVal strfldNLISExceptionType As String, _
                               ByVal strfldNLISExceptionNLISID As String, _
                               ByVal strfldNLISExceptionRFID As String, _
                               ByVal strfldNLISExceptionStatusCode As String, _
                               ByVal strfldNLISExceptionProgramCode As String, _
                               ByVal dtfldNLISExceptionDate As Date)
        Dim strSql As String

        Try
            strSql = "INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionID], " & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionID, " & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, " & _
                     "@fldNLISExceptionProgramCode, " & _
                     "@fldNLISExceptionDate)"

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The caller's Long key is bound as BigInt, matching FieldTypefldNLISExceptionID.
                cmdToExecute.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = lngfldNLISExceptionID
                cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = strfldNLISExceptionType
                cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = strfldNLISExceptionNLISID
                cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = strfldNLISExceptionRFID
                cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = strfldNLISExceptionStatusCode
                cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = strfldNLISExceptionProgramCode
                cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = dtfldNLISExceptionDate
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbNLISExceptions.Insert: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Sub

    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
                                   ByVal drRow As clsDrNLISExceptions)
        Dim strSql As String

        Try
            strSql = "INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, " & _
                     "@fldNLISExceptionProgramCode, " & _
                     "@fldNLISExceptionDate)"

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionType)
                cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionNLISID)
                cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionRFID)
                cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionStatusCode)
                cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionProgramCode)
                cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldNLISExceptionDate)
                cmdToExecute.ExecuteNonQuery()
            End Using

            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                cmdToExecute.CommandTimeout = 30
                ' As in the own-connection InsertAutoKeys, the raw scalar is assigned to the row's
                ' key item without CLng.
                drRow.Item(FieldNamefldNLISExceptionID) = cmdToExecute.ExecuteScalar()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbNLISExceptions.InsertAutoKeys: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's connection, with no IDENTITY_INSERT switching.
    ''' The precondition is the same as for the explicit-key Insert above: the caller enables
    ''' IDENTITY_INSERT for this table on the connection first.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                     ByVal drRow As clsDrNLISExceptions)
        Dim strSql As String

        Try
            strSql = "INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionID], " & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionID, " & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, " & _
                     "@fldNLISExceptionProgramCode, " & _
                     "@fldNLISExceptionDate)"

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The key comes from the row as already filled in by the caller.
                cmdToExecute.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldNLISExceptionID)
                cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionType)
                cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionNLISID)
                cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionRFID)
                cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionStatusCode)
                cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISExceptionProgramCode)
                cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldNLISExceptionDate)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbNLISExceptions.Insert: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Insert One-Record As Part Of Transaction Method"

    ''' <summary>
    ''' Auto-key insert enlisted in the caller's SqlTransaction, which must belong to scConnection.
    ''' Commit and rollback are left to the caller, and the returned key refers to a row that exists
    ''' only if that transaction later commits.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                               ByVal strfldNLISExceptionType As String, _
                               ByVal strfldNLISExceptionNLISID As String, _
                               ByVal strfldNLISExceptionRFID As String, _
                               ByVal strfldNLISExceptionStatusCode As String, _
                               ByVal strfldNLISExceptionProgramCode As String, _
                               ByVal dtfldNLISExceptionDate As Date) As Long
        Dim strSql As String

        Try
            strSql = "INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, " & _
                     "@fldNLISExceptionProgramCode, " & _
                     "@fldNLISExceptionDate)"

            ' SqlClient requires the transaction to be set on every command that runs while the
            ' connection has a pending local transaction, so it is passed to the constructor here.
            Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = strfldNLISExceptionType
                cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = strfldNLISExceptionNLISID
                cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = strfldNLISExceptionRFID
                cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = strfldNLISExceptionStatusCode
                cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = strfldNLISExceptionProgramCode
                cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = dtfldNLISExceptionDate
                cmdToExecute.ExecuteNonQuery()
            End Using

            ' The identity read is enlisted as well, so it runs in the same session and sees the
            ' INSERT just made. A later rollback removes the row but does not return the identity
            ' value, so the next insert still receives a higher number.
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' CLng turns the Decimal returned by @@Identity into the Long result, as in the
                ' other auto-key overloads.
                Insert = CLng(cmdToExecute.ExecuteScalar())
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbNLISExceptions.Insert: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction. As with the other caller-connection
    ''' explicit-key overloads, IDENTITY_INSERT must already be ON for [NLISExceptions] on this
    ''' connection.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                               ByVal lngfldNLISExceptionID As Long, _
                               ByVal strfldNLISExceptionType As String, _
                               ByVal strfldNLISExceptionNLISID As String, _
                               ByVal strfldNLISExceptionRFID As String, _
                               ByVal strfldNLISExceptionStatusCode As String, _
                               ByVal strfldNLISExceptionProgramCode As String, _
                               ByVal dtfldNLISExceptionDate As Date)
        Dim strSql As String

        Try
            strSql = "INSERT INTO [NLISExceptions] (" & _
                     "[fldNLISExceptionID], " & _
                     "[fldNLISExceptionType], " & _
                     "[fldNLISExceptionNLISID], " & _
                     "[fldNLISExceptionRFID], " & _
                     "[fldNLISExceptionStatusCode], " & _
                     "[fldNLISExceptionProgramCode], " & _
                     "[fldNLISExceptionDate]" & _
                     ") VALUES (" & _
                     "@fldNLISExceptionID, " & _
                     "@fldNLISExceptionType, " & _
                     "@fldNLISExceptionNLISID, " & _
                     "@fldNLISExceptionRFID, " & _
                     "@fldNLISExceptionStatusCode, @fldNLISExceptionProgramCode, @fldNLISExceptionDate)"

            ' Enlisted in the caller's transaction, so the row becomes visible to other sessions
            ' only after the caller commits, subject to their isolation level.
            Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = lngfldNLISExceptionID
                cmdToExecute.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = strfldNLISExceptionType
                cmdToExecute.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = strfldNLISExceptionNLISID
                cmdToExecute.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = strfldNLISExceptionRFID
                cmdToExecute.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = strfldNLISExceptionStatusCode
                cmdToExecute.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = strfldNLISExceptionProgramCode
                cmdToExecute.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = dtfldNLISExceptionDate
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors are wrapped here without touching the transaction. Deciding whether to roll
            ' back stays with the caller that started it.
            Throw New ApplicationException( _
                "clsDbNLISExceptions.Insert: Error inserting record to table ""NLISExceptions"": " & _
                ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
