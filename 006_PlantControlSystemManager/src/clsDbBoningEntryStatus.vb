' Writes rows of the BoningEntryStatus table on SQL Server through parameterized commands: inserts
' with a server-assigned or explicit ID, and updates keyed by ID. Each operation comes in up to
' three forms: one that opens and disposes its own connection from Connection.PcsConnectionString,
' one that runs on a caller-supplied open connection, and one that also enlists in a
' caller-supplied transaction. Values arrive either as separate arguments or from a
' clsDrBoningEntryStatus row indexed by the field-name constants. Auto-key inserts read the new ID
' with SELECT @@Identity on the same connection right after the INSERT. Every failure other than a
' thread abort is rethrown as an ApplicationException that names the method and keeps the original
' as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBoningEntryStatus

#Region " Field Name Constants "

    ''' <summary>
    ''' Column names used as keys when reading from and writing to drRow; the SQL strings spell the
    ''' same names literally, so renaming a column means changing both the constant and every
    ''' statement.
    ''' </summary>
    Public Const FieldNamefldBoningEntryStatusID As String = "fldBoningEntryStatusID"
    ''' <summary>
    ''' SqlDbType of the column; the methods pass literal SqlDbType values that match these
    ''' constants rather than the constants themselves, so a type change has to be made in both
    ''' places.
    ''' </summary>
    Public Const FieldTypefldBoningEntryStatusID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldBoningEntryStatusDescription As String = "fldBoningEntryStatusDescription"
    ''' <summary>
    ''' Parameters of this type are added without a size, so ADO.NET sizes each one from the length
    ''' of the value passed.
    ''' </summary>
    Public Const FieldTypefldBoningEntryStatusDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldBoningEntryStatusActive As String = "fldBoningEntryStatusActive"
    ''' <summary>
    ''' A Boolean True or False is sent to this column as 1 or 0.
    ''' </summary>
    Public Const FieldTypefldBoningEntryStatusActive As SqlDbType = SqlDbType.Bit

#End Region

#Region " Insert Methods "

#Region " Default Connection "

    ''' <summary>
    ''' Inserts a row, lets the server assign the ID and returns that ID as a Long. It uses its own
    ''' connection, so it cannot take part in a caller's transaction.
    ''' </summary>
    Friend Shared Function Insert(ByVal strfldBoningEntryStatusDescription As String, ByVal blnfldBoningEntryStatusActive As Boolean) As Long

        ' The ThreadAbortException handler comes before the general one, so an abort is rethrown
        ' unchanged instead of being wrapped as an insert error.
        Try

            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened inside the Try, so a failure to connect is also
                ' reported as an insert error.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Each command gets 30 seconds. A timeout raises a SqlException, which the
                    ' general handler wraps.
                    scCommand.CommandTimeout = 30
                    ' A Nothing description leaves the parameter value null. ADO.NET treats that
                    ' as a parameter that was not supplied, so the INSERT fails instead of storing
                    ' NULL.
                    scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = strfldBoningEntryStatusDescription
                    scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = blnfldBoningEntryStatusActive
                    scCommand.ExecuteNonQuery()
                End Using
                'Gets AutoKey value.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    ' @@Identity is tracked per session, so this query has to run on the same
                    ' connection as the INSERT. On any other connection it would not return this
                    ' row's ID.
                    scCommand.CommandTimeout = 30
                    ' ExecuteScalar returns the identity as a decimal, and CLng turns it into a
                    ' Long; for example, a new row given ID 12 returns 12L. A NULL result makes
                    ' CLng throw, and that error reaches the general handler.
                    Insert = CLng(scCommand.ExecuteScalar)
                End Using
                ' Close and the disposal done by Using both release the connection. If an
                ' exception is thrown, this line is skipped and only the disposal runs.
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            ' Wraps any other error with the method and table name in the message and the original
            ' as InnerException. Callers can catch ApplicationException and still inspect the
            ' underlying SqlException.
            Throw New ApplicationException("clsDbBoningEntryStatus.Insert: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Function 'Insert

    ''' <summary>
    ''' Inserts a row with an ID chosen by the caller. It returns nothing because the caller already
    ''' knows the key.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldBoningEntryStatusID As Long, ByVal strfldBoningEntryStatusDescription As String, ByVal blnfldBoningEntryStatusActive As Boolean)

        Try

            ' The batch turns IDENTITY_INSERT on so the explicit ID is accepted, then turns it off
            ' again, because SQL Server allows it on only one table per session at a time. All
            ' three statements run as one command.
            Const strSQL As String = "SET IDENTITY_INSERT [BoningEntryStatus] ON; INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusID, @fldBoningEntryStatusDescription, @fldBoningEntryStatusActive); SET IDENTITY_INSERT [BoningEntryStatus] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' BigInt covers the full Long range, so any Long ID is passed without
                    ' narrowing.
                    scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                    scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = strfldBoningEntryStatusDescription
                    scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = blnfldBoningEntryStatusActive
                    ' No identity is read back, because the caller supplied the ID.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Insert: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'Insert

    ''' <summary>
    ''' Works like the auto-key Insert, except that it reads the description and active flag from
    ''' drRow and writes the generated ID back into drRow's ID field instead of returning it.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrBoningEntryStatus)

        Try

            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                'Inserts record.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Row values are passed without conversion. If the row holds DBNull.Value, SQL
                    ' NULL is sent, and the column's own rules decide whether it is accepted.
                    scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryStatusDescription)
                    scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = drRow(FieldNamefldBoningEntryStatusActive)
                    scCommand.ExecuteNonQuery()
                End Using
                'Gets AutoKey value.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' The raw scalar is stored without CLng, so the row's indexer receives the
                    ' numeric value exactly as the server returned it.
                    drRow(FieldNamefldBoningEntryStatusID) = scCommand.ExecuteScalar()
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.InsertAutoKeys: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'InsertAutoKeys

    ''' <summary>
    ''' Explicit-ID insert that takes every column, ID included, from drRow. It wraps the statement
    ''' in the same IDENTITY_INSERT on/off batch as the explicit-ID Insert above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrBoningEntryStatus)

        Try

            Const strSQL As String = "SET IDENTITY_INSERT [BoningEntryStatus] ON; INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusID, @fldBoningEntryStatusDescription, @fldBoningEntryStatusActive); SET IDENTITY_INSERT [BoningEntryStatus] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID field must hold a value SQL Server can accept as bigint. It is passed
                    ' as it sits in the row.
                    scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
                    scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryStatusDescription)
                    scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = drRow(FieldNamefldBoningEntryStatusActive)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Insert: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'InsertManualKeys

#End Region 'Default Connection

#Region " Custom Connection "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="strfldBoningEntryStatusDescription">fldBoningEntryStatusDescription</param>
    ''' <param name="blnfldBoningEntryStatusActive">fldBoningEntryStatusActive</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                  ByVal strfldBoningEntryStatusDescription As String, _
                                  ByVal blnfldBoningEntryStatusActive As Boolean) As Long

        ' Runs on the caller's connection, which must already be open. The method neither opens
        ' nor closes it, so the caller keeps ownership and can reuse it for further calls.
        Try

            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            'Inserts record.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' If the caller has begun a transaction on this connection, a command without its
                ' Transaction set cannot run on it, so such callers need the transaction overloads
                ' instead.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = strfldBoningEntryStatusDescription
                scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = blnfldBoningEntryStatusActive
                scCommand.ExecuteNonQuery()
            End Using
            'Gets AutoKey value.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                ' Both commands share scConnection and therefore one session, which is why
                ' @@Identity yields this row's ID. CLng fails if the result is NULL.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Insert: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Function 'Insert

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="lngfldBoningEntryStatusID">fldBoningEntryStatusID</param>
    ''' <param name="strfldBoningEntryStatusDescription">fldBoningEntryStatusDescription</param>
    ''' <param name="blnfldBoningEntryStatusActive">fldBoningEntryStatusActive</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal lngfldBoningEntryStatusID As Long, _
                             ByVal strfldBoningEntryStatusDescription As String, _
                             ByVal blnfldBoningEntryStatusActive As Boolean)

        Try

            ' Unlike the default-connection overload, this statement does not switch
            ' IDENTITY_INSERT. The explicit ID is accepted only if the caller has already enabled
            ' it for this table on scConnection.
            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusID, @fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            'Inserts record.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = strfldBoningEntryStatusDescription
                scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = blnfldBoningEntryStatusActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Insert: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'Insert

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="drRow">A clsDrBoningEntryStatus object.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
                                     ByVal drRow As clsDrBoningEntryStatus)

        ' Row-based auto-key insert on the caller's open connection. The generated ID is written
        ' into drRow only after both commands succeed, so on failure the row's ID keeps its
        ' previous value.
        Try

            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            'Inserts record.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryStatusDescription)
                scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = drRow(FieldNamefldBoningEntryStatusActive)
                scCommand.ExecuteNonQuery()
            End Using
            'Gets AutoKey value.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                ' The value is stored as returned by ExecuteScalar, with no Long conversion.
                drRow(FieldNamefldBoningEntryStatusID) = scCommand.ExecuteScalar()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.InsertAutoKeys: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'InsertAutoKeys

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="drRow">A clsDrBoningEntryStatus object.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal drRow As clsDrBoningEntryStatus)

        Try

            ' IDENTITY_INSERT is not set here either, so the caller must have enabled it on
            ' scConnection before the ID taken from drRow will be accepted.
            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusID, @fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            'Inserts record.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
                scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryStatusDescription)
                scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = drRow(FieldNamefldBoningEntryStatusActive)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Insert: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'InsertManualKeys

#End Region 'Custom Connection

#Region " Custom Connection and Transaction "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object.</param>
    ''' <param name="strfldBoningEntryStatusDescription">fldBoningEntryStatusDescription</param>
    ''' <param name="blnfldBoningEntryStatusActive">fldBoningEntryStatusActive</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal strfldBoningEntryStatusDescription As String, _
                                  ByVal blnfldBoningEntryStatusActive As Boolean) As Long

        ' Both commands carry stTransaction, which must belong to scConnection. Commit and
        ' rollback are left to the caller, so a later rollback also removes this row and leaves
        ' the returned ID pointing at nothing.
        Try

            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            'Inserts record.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = strfldBoningEntryStatusDescription
                scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = blnfldBoningEntryStatusActive
                scCommand.ExecuteNonQuery()
            End Using
            'Gets AutoKey value.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The identity query runs inside the same transaction and session, so it sees the
                ' uncommitted insert.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Insert: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Function 'Insert

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object.</param>
    ''' <param name="lngfldBoningEntryStatusID">fldBoningEntryStatusID</param>
    ''' <param name="strfldBoningEntryStatusDescription">fldBoningEntryStatusDescription</param>
    ''' <param name="blnfldBoningEntryStatusActive">fldBoningEntryStatusActive</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldBoningEntryStatusID As Long, _
                             ByVal strfldBoningEntryStatusDescription As String, _
                             ByVal blnfldBoningEntryStatusActive As Boolean)

        ' Explicit-ID insert within the caller's transaction. IDENTITY_INSERT is not switched, so
        ' the caller must have enabled it on this session.
        Try

            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusID, @fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            'Inserts record.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = strfldBoningEntryStatusDescription
                scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = blnfldBoningEntryStatusActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Insert: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'Insert

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object.</param>
    ''' <param name="drRow">A clsDrBoningEntryStatus object.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal drRow As clsDrBoningEntryStatus)

        ' The new ID is written into drRow before the caller commits. If the caller later rolls
        ' back, drRow keeps an ID that no longer exists in the table.
        Try

            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            'Inserts record.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryStatusDescription)
                scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = drRow(FieldNamefldBoningEntryStatusActive)
                scCommand.ExecuteNonQuery()
            End Using
            'Gets AutoKey value.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                drRow(FieldNamefldBoningEntryStatusID) = scCommand.ExecuteScalar()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.InsertAutoKeys: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'InsertAutoKeys

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="stTransaction">A valid SqlTransaction object.</param>
    ''' <param name="drRow">A clsDrBoningEntryStatus object.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsDrBoningEntryStatus)

        ' Explicit-ID insert from drRow inside the caller's transaction. The row is kept or
        ' discarded with that transaction.
        Try

            Const strSQL As String = "INSERT INTO [BoningEntryStatus] ([fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive]) " & _
                                     "VALUES (@fldBoningEntryStatusID, @fldBoningEntryStatusDescription, @fldBoningEntryStatusActive)"

            'Inserts record.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The ID is sent as it sits in drRow, so it must be a value SQL Server can take as
                ' bigint.
                scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
                scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryStatusDescription)
                scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = drRow(FieldNamefldBoningEntryStatusActive)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Insert: Error inserting record to table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'InsertManualKeys

#End Region 'Custom Connection and Transaction

#End Region 'Insert Methods

#Region " Update Methods "

#Region " Default Connection "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Updates a record in the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="lngfldBoningEntryStatusID">fldBoningEntryStatusID</param>
    ''' <param name="strfldBoningEntryStatusDescription">fldBoningEntryStatusDescription</param>
    ''' <param name="blnfldBoningEntryStatusActive">fldBoningEntryStatusActive</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal lngfldBoningEntryStatusID As Long, _
                             ByVal strfldBoningEntryStatusDescription As String, _
                             ByVal blnfldBoningEntryStatusActive As Boolean)

        ' Overwrites the description and active flag of the row whose ID matches. The affected-row
        ' count from ExecuteNonQuery is discarded, so an unknown ID updates nothing and raises no
        ' error.
        Try

            Const strSQL As String = "UPDATE [BoningEntryStatus] SET [fldBoningEntryStatusDescription] = @fldBoningEntryStatusDescription, [fldBoningEntryStatusActive] = @fldBoningEntryStatusActive " & _
                                     "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Parameters are matched by name, not position, so adding the key first has no
                    ' effect on which placeholder it fills in the WHERE clause.
                    scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                    scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = strfldBoningEntryStatusDescription
                    scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = blnfldBoningEntryStatusActive
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Update: Error updating record in table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'Update

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Updates a record in the <c>BoningEntryStatus</c> table.
    ''' </summary>
    ''' <param name="drRow">A <c>clsDrBoningEntryStatus</c> object.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal drRow As clsDrBoningEntryStatus)

        ' Takes the key and both values from drRow. The ID field only selects the row and is never
        ' changed.
        Try

            Const strSQL As String = "UPDATE [BoningEntryStatus] SET [fldBoningEntryStatusDescription] = @fldBoningEntryStatusDescription, [fldBoningEntryStatusActive] = @fldBoningEntryStatusActive " & _
                                     "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' If drRow's ID field holds DBNull, the WHERE compares the key with NULL, no
                    ' row matches, and the update does nothing.
                    scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
                    scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryStatusDescription)
                    scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = drRow(FieldNamefldBoningEntryStatusActive)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Update: Error updating record in table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'Update

    Friend Shared Sub Update(ByVal lngfldBoningEntryStatusID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim strSets As New List(Of String)
        Try
            For Each scParam As SqlParameter In aspParams
                ' Names without the '@' prefix are refused before any SQL is built, because the
                ' column name is derived by stripping that prefix.
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', and the rest is placed in brackets as the
                ' column name, so '@fldBoningEntryStatusDescription' becomes
                ' [fldBoningEntryStatusDescription] = @fldBoningEntryStatusDescription.
                strSets.Add("[" & scParam.ParameterName.TrimStart("@"c) & "] = " & scParam.ParameterName)
            Next
            ' Assignments are joined by commas in the order the parameters were passed; two
            ' parameters give 'SET [a] = @a, [b] = @b'. With no parameters the SET list is empty
            ' and the server rejects the statement.
            strSQL = "UPDATE [BoningEntryStatus] SET " & String.Join(", ", strSets.ToArray) & " " & _
                     "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is added under the fixed name @fldBoningEntryStatusID. A parameter
                    ' of that name in aspParams would also put the key column into the SET list
                    ' and add the name a second time.
                    scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                    ' AddRange attaches the caller's own parameter objects. A SqlParameter that
                    ' already belongs to another command's collection is refused, so each call
                    ' needs freshly built parameters.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            ' Both the missing-'@' error thrown above and any SQL error end up here. The former is
            ' therefore wrapped a second time inside another ApplicationException.
            Throw New ApplicationException("clsDbBoningEntryStatus.Update: Error updating record in table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub

#End Region 'Default Connection

#Region " Custom Connection "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Updates a record in the "BoningEntryStatus" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object.</param>
    ''' <param name="lngfldBoningEntryStatusID">fldBoningEntryStatusID</param>
    ''' <param name="strfldBoningEntryStatusDescription">fldBoningEntryStatusDescription</param>
    ''' <param name="blnfldBoningEntryStatusActive">fldBoningEntryStatusActive</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal lngfldBoningEntryStatusID As Long, _
                             ByVal strfldBoningEntryStatusDescription As String, _
                             ByVal blnfldBoningEntryStatusActive As Boolean)

        ' Same update as the default overload, but on the caller's already-open connection, which
        ' is left open afterwards. As there, an ID that matches no row changes nothing and raises
        ' no error.
        Try

            Const strSQL As String = "UPDATE [BoningEntryStatus] SET [fldBoningEntryStatusDescription] = @fldBoningEntryStatusDescription, [fldBoningEntryStatusActive] = @fldBoningEntryStatusActive " & _
                                     "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            'Updates record.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' If a transaction is active on scConnection, this command has no Transaction set
                ' and cannot run on it. Callers inside a transaction need a transaction-aware
                ' path.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
                scCommand.Parameters.Add("@fldBoningEntryStatusDescription", SqlDbType.VarChar).Value = strfldBoningEntryStatusDescription
                scCommand.Parameters.Add("@fldBoningEntryStatusActive", SqlDbType.Bit).Value = blnfldBoningEntryStatusActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            'Ignores Response.End error.
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.Update: Error updating record in table ""BoningEntryStatus"": " & exp.Message, exp)

        End Try

    End Sub 'Update

#End Region 'Custom Connection

#End Region 'Update Methods

End Class 'clsDbBoningEntryStatus
