' Provides shared data-access routines that insert and update rows of the SQL Server table [Size],
' which has four columns: ID, description, active flag and money value. Each operation comes in
' variants that differ in how the connection is supplied. Some open their own connection from
' modGlobals.Connection.PcsConnectionString, some use an open connection from the caller, and some
' use a connection plus a transaction from the caller. Values come either from separate arguments
' or from a clsDrSize row indexed by the field-name constants. Auto-key inserts run the INSERT and
' then a separate SELECT @@Identity on the same connection, and hand back the generated key. All
' failures except ThreadAbortException are rethrown as ApplicationException carrying a method-name
' prefix and the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSize

#Region "Field Name Constants"

    ''' <summary>
    ''' Column names of [Size]; the row-based overloads use them as indexes into clsDrSize, and each
    ''' SQL parameter name is the same text with a leading "@", so a column rename must change the
    ''' constant, the SQL strings and the parameter names together.
    ''' </summary>
    Public Const FieldNamefldSizeID As String = "fldSizeID"
    Public Const FieldNamefldSizeDescription As String = "fldSizeDescription"
    Public Const FieldNamefldSizeActive As String = "fldSizeActive"
    Public Const FieldNamefldSizeValue As String = "fldSizeValue"

#End Region


#Region "Field Type Constants"

    ''' <summary>
    ''' SqlDbType of each column, matching the types the parameters below are declared with: BigInt
    ''' holds a Long key, Bit holds a Boolean and Money holds a Decimal.
    ''' </summary>
    Public Const FieldTypefldSizeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypefldSizeDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldTypefldSizeActive As SqlDbType = SqlDbType.Bit
    ''' <summary>
    ''' Money keeps four decimal places, so a Decimal with more places does not come back from the
    ''' database unchanged.
    ''' </summary>
    Public Const FieldTypefldSizeValue As SqlDbType = SqlDbType.Money

#End Region


#Region "Insert Method (own connection)"

    ''' <summary>
    ''' Insert method. Opens its own connection to the database.
    ''' </summary>
    ''' <param name="strfldSizeDescription"></param>
    ''' <param name="blnfldSizeActive"></param>
    ''' <param name="decfldSizeValue"></param>
    ''' <remarks>fldSizeID will be retrieved from the autoincremented database values</remarks>
    ''' <returns>Returns value of autoincrement field</returns>
    Friend Overloads Shared Function Insert(ByVal strfldSizeDescription As String, _
        ByVal blnfldSizeActive As Boolean, _
        ByVal decfldSizeValue As Decimal?) As Long
        ' The Try covers opening the connection as well, so a bad connection string or an
        ' unreachable server also surfaces as the wrapped ApplicationException below.
        Try
            ' fldSizeID is left out of the column list so that the database generates the key,
            ' which is read back after the insert.
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            ' The connection exists only for this call, so the insert and the identity query share
            ' one session; Using disposes it even when an exception leaves the block.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                    ' The timeout is in seconds and applies to each command separately; a
                    ' statement that runs longer raises a SqlException, which is wrapped below.
                    cmdToExecute.CommandTimeout = 30
                    ' The description is passed without a Nothing check; only the money value
                    ' below maps Nothing to DBNull.
                    cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = strfldSizeDescription
                    cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = blnfldSizeActive
                    ' A parameter whose Value is Nothing is treated by SqlClient as not supplied,
                    ' so an empty Decimal? has to be sent as DBNull.Value to store SQL NULL. For
                    ' example, passing Nothing stores NULL, and passing 12.5D stores 12.50.
                    If decfldSizeValue Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = decfldSizeValue
                    End If

                    ' The insert must finish on this connection before @@Identity is read, because
                    ' @@Identity reports the last identity value created in the session.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' The SELECT is a second command on the same open connection. On a new connection
                ' it would not see the identity value produced by the insert above.
                Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' @@Identity comes back as a SQL numeric, so ExecuteScalar yields a Decimal
                    ' that CLng narrows to Long. If no identity value was produced, the scalar is
                    ' DBNull, CLng throws, and the caller gets the wrapped ApplicationException
                    ' instead of a key.
                    Insert = CLng(cmdToExecute.ExecuteScalar())

                End Using

                ' This closes the connection only on the success path; when an exception is
                ' thrown, the Dispose at End Using closes it.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrowing first keeps a thread abort from being turned into an ApplicationException
            ' by the general handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended, so
            ' callers can still inspect SQL error details.
            Throw New System.ApplicationException("clsDbSize.Insert: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Insert method. Opens its own connection to the database.
    ''' </summary>
    ''' <param name="lngfldSizeID"></param>
    ''' <param name="strfldSizeDescription"></param>
    ''' <param name="blnfldSizeActive"></param>
    ''' <param name="decfldSizeValue"></param>
    ''' <remarks>fldSizeID value will be committed to database</remarks>
    Friend Overloads Shared Sub Insert(ByVal lngfldSizeID As Long, _
        ByVal strfldSizeDescription As String, _
        ByVal blnfldSizeActive As Boolean, _
        ByVal decfldSizeValue As Decimal?)
        Try
            ' Inserting an explicit value into an identity column needs IDENTITY_INSERT enabled.
            ' Both SET statements and the insert run as one batch on one connection because
            ' IDENTITY_INSERT is a session setting.
            Dim strSQL As String = _
                "SET IDENTITY_INSERT [Size] ON; INSERT INTO [Size] " & _
                    "([fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeID, @fldSizeDescription, @fldSizeActive, @fldSizeValue); SET IDENTITY_INSERT [Size] OFF"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' The caller supplies the key, so nothing is read back after the insert.
                    cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                    cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = strfldSizeDescription
                    cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = blnfldSizeActive
                    If decfldSizeValue Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = decfldSizeValue
                    End If

                    ' No @@Identity query follows, because the stored key is the value passed in.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Insert: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Insert method. Opens its own connection to the database.
    ''' </summary>
    ''' <param name="drRow">DataRow of type "Size" to be inserted</param>
    ''' <remarks>fldSizeID property of the dataRow object will be updated after successful Insert</remarks>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal drRow As clsDrSize)
        Try
            ' Same statement as the argument-based auto-key insert; the values come from the row,
            ' and the generated key is written back into it.
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' Row cells are passed through unchanged, so a DBNull cell already becomes SQL
                    ' NULL and needs no Nothing check. The cell's stored value is converted to the
                    ' parameter's SqlDbType when the command runs.
                    cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSizeDescription)
                    cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = drRow(FieldNamefldSizeActive)
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = drRow(FieldNamefldSizeValue)

                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' Read on the same connection right after the insert, for the same session reason
                ' as in the argument-based overload.
                Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' The raw scalar, a Decimal from @@Identity, is stored in the row's fldSizeID
                    ' cell. Callers can then read the new key from the same row object after the
                    ' call returns.
                    drRow(FieldNamefldSizeID) = cmdToExecute.ExecuteScalar()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message prefix names InsertAutoKeys, so errors from the row-based auto-key path
            ' can be told apart from those of Insert.
            Throw New System.ApplicationException("clsDbSize.InsertAutoKeys: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Insert method. Opens its own connection to the database.
    ''' </summary>
    ''' <param name="drRow">DataRow of type "Size" to be inserted</param>
    ''' <remarks>fldSizeID value will be committed to database</remarks>
    Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsDrSize)
        Try
            ' This statement keeps the row's own fldSizeID. It uses the same IDENTITY_INSERT
            ' ON/OFF batch as the argument-based explicit-key overload.
            Dim strSQL As String = _
                "SET IDENTITY_INSERT [Size] ON; INSERT INTO [Size] " & _
                    "([fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeID, @fldSizeDescription, @fldSizeActive, @fldSizeValue); SET IDENTITY_INSERT [Size] OFF"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' The row's fldSizeID cell must already hold the key to be stored, because it
                    ' is sent exactly as it is.
                    cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                    cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSizeDescription)
                    cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = drRow(FieldNamefldSizeActive)
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = drRow(FieldNamefldSizeValue)

                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' Nothing is written back to the row, since the key in the row is the one that was
                ' stored.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Insert: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Insert Method (open connection)"

    ''' <summary>
    ''' Insert method. Assumes that an open and available SqlConnection object is passed in.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="strfldSizeDescription"></param>
    ''' <param name="blnfldSizeActive"></param>
    ''' <param name="decfldSizeValue"></param>
    ''' <remarks>fldSizeID will be retrieved from the autoincremented database values</remarks>
    ''' <returns>Returns value of autoincrement field</returns>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal strfldSizeDescription As String, _
        ByVal blnfldSizeActive As Boolean, _
        ByVal decfldSizeValue As Decimal?) As Long
        ' Here the caller owns the connection. It must already be open, and it is neither closed
        ' nor disposed here, so the insert can share a session with the caller's other work.
        Try
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            ' The command is built without a transaction. If the caller's connection has a pending
            ' local transaction, SqlClient refuses to execute it; the overloads that take a
            ' transaction cover that case.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = strfldSizeDescription
                cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = blnfldSizeActive
                If decfldSizeValue Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = decfldSizeValue
                End If

                cmdToExecute.ExecuteNonQuery()

            End Using

            ' The identity query runs on the caller's connection right after the insert, in the
            ' same session, so no other insert on that session may come between them.
            Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)

                cmdToExecute.CommandTimeout = 30
                ' Returning from inside Using still disposes the command before control reaches
                ' the caller.
                Return CLng(cmdToExecute.ExecuteScalar())

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Insert: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Insert method. Assumes that an open and available SqlConnection object is passed in.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="lngfldSizeID"></param>
    ''' <param name="strfldSizeDescription"></param>
    ''' <param name="blnfldSizeActive"></param>
    ''' <param name="decfldSizeValue"></param>
    ''' <remarks>fldSizeID value will be committed to database</remarks>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngfldSizeID As Long, _
        ByVal strfldSizeDescription As String, _
        ByVal blnfldSizeActive As Boolean, _
        ByVal decfldSizeValue As Decimal?)
        Try
            ' Unlike the own-connection variant, this statement does not switch IDENTITY_INSERT.
            ' If fldSizeID is an identity column, the caller must have enabled IDENTITY_INSERT for
            ' [Size] on this same connection beforehand.
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeID, @fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = strfldSizeDescription
                cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = blnfldSizeActive
                If decfldSizeValue Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = decfldSizeValue
                End If

                ' No key is read back, because the caller supplied it.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Insert: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Insert method. Assumes that an open and available SqlConnection object is passed in.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="drRow">DataRow of type "Size" to be inserted</param>
    ''' <remarks>fldSizeID property of the dataRow object will be updated after successful Insert</remarks>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsDrSize)
        Try
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            ' This uses the caller's open connection with no transaction, under the same rules as
            ' the argument-based overload above.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSizeDescription)
                cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = drRow(FieldNamefldSizeActive)
                cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = drRow(FieldNamefldSizeValue)

                cmdToExecute.ExecuteNonQuery()

            End Using

            Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)

                cmdToExecute.CommandTimeout = 30
                ' The generated key goes into the row's fldSizeID cell, just as in the
                ' own-connection InsertAutoKeys.
                drRow(FieldNamefldSizeID) = cmdToExecute.ExecuteScalar()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.InsertAutoKeys: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Insert method. Assumes that an open and available SqlConnection object is passed in.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="drRow">DataRow of type "Size" to be inserted</param>
    ''' <remarks>fldSizeID value will be committed to database</remarks>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsDrSize)
        Try
            ' This relies on the caller's session for IDENTITY_INSERT, as the argument-based
            ' explicit-key overload on a caller's connection does.
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeID, @fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                ' The key is taken from the row unchanged, so it must be set before the call.
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSizeDescription)
                cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = drRow(FieldNamefldSizeActive)
                cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = drRow(FieldNamefldSizeValue)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Insert: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Insert Method"

    ''' <summary>
    ''' Insert method. Assumes that an open and available SqlConnection object is passed in.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="strfldSizeDescription"></param>
    ''' <param name="blnfldSizeActive"></param>
    ''' <param name="decfldSizeValue"></param>
    ''' <remarks>fldSizeID will be retrieved from the autoincremented database values</remarks>
    ''' <returns>Returns value of autoincrement field</returns>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldSizeDescription As String, _
        ByVal blnfldSizeActive As Boolean, _
        ByVal decfldSizeValue As Decimal?) As Long
        ' These overloads take the caller's transaction, so the insert commits or rolls back with
        ' the caller's other work. The connection and the transaction stay owned by the caller.
        Try
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            ' Passing the transaction to the command is required. SqlClient will not run a command
            ' on a connection with a pending transaction unless the command is enlisted in it.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = strfldSizeDescription
                cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = blnfldSizeActive
                If decfldSizeValue Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = decfldSizeValue
                End If

                cmdToExecute.ExecuteNonQuery()

            End Using

            ' The identity query must also be enlisted in the transaction. It runs after the
            ' insert in the same session, so it sees the key even before commit.
            Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' If the caller later rolls back, the returned key no longer refers to a stored
                ' row.
                Return CLng(cmdToExecute.ExecuteScalar())

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Insert: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Insert method. Assumes that an open and available SqlConnection object is passed in.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldSizeID"></param>
    ''' <param name="strfldSizeDescription"></param>
    ''' <param name="blnfldSizeActive"></param>
    ''' <param name="decfldSizeValue"></param>
    ''' <remarks>fldSizeID value will be committed to database</remarks>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldSizeID As Long, _
        ByVal strfldSizeDescription As String, _
        ByVal blnfldSizeActive As Boolean, _
        ByVal decfldSizeValue As Decimal?)
        Try
            ' There is no IDENTITY_INSERT switch here; the caller's session must provide it when
            ' the key column is an identity.
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeID, @fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            ' The command is enlisted in the caller's transaction, so this explicit-key insert is
            ' undone if that transaction rolls back.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = strfldSizeDescription
                cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = blnfldSizeActive
                If decfldSizeValue Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = decfldSizeValue
                End If

                ' As in the other explicit-key paths, nothing is read back.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Insert: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Insert method. Assumes that an open and available SqlConnection object is passed in.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="drRow">DataRow of type "Size" to be inserted</param>
    ''' <remarks>fldSizeID property of the dataRow object will be updated after successful Insert</remarks>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDrSize)
        Try
            ' This is the row-based auto-key insert inside the caller's transaction; both commands
            ' below are enlisted in it.
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSizeDescription)
                cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = drRow(FieldNamefldSizeActive)
                cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = drRow(FieldNamefldSizeValue)

                cmdToExecute.ExecuteNonQuery()

            End Using

            ' The identity read is also enlisted, because an un-enlisted command on this
            ' connection would be refused while the transaction is pending.
            Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' The new key is written into the row before commit. A later rollback leaves the
                ' row holding a key that was never stored.
                drRow(FieldNamefldSizeID) = cmdToExecute.ExecuteScalar()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.InsertAutoKeys: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Insert method. Assumes that an open and available SqlConnection object is passed in.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="drRow">DataRow of type "Size" to be inserted</param>
    ''' <remarks>fldSizeID value will be committed to database</remarks>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDrSize)
        Try
            ' This is the row-based explicit-key insert inside the caller's transaction, with
            ' IDENTITY_INSERT left to the caller's session.
            Dim strSQL As String = _
                "INSERT INTO [Size] " & _
                    "([fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue]) " & _
                "VALUES " & _
                    "(@fldSizeID, @fldSizeDescription, @fldSizeActive, @fldSizeValue)"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' The row's fldSizeID must already hold the wanted key.
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSizeDescription)
                cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = drRow(FieldNamefldSizeActive)
                cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = drRow(FieldNamefldSizeValue)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Insert: Error inserting record to table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Update Method"

    ''' <summary>
    ''' Update method. Opens its own connection to the database.
    ''' </summary>
    ''' <param name="lngfldSizeID"></param>
    ''' <param name="strfldSizeDescription"></param>
    ''' <param name="blnfldSizeActive"></param>
    ''' <param name="decfldSizeValue"></param>
    Friend Overloads Shared Sub Update(ByVal lngfldSizeID As Long, _
        ByVal strfldSizeDescription As String, _
        ByVal blnfldSizeActive As Boolean, _
        ByVal decfldSizeValue As Decimal?)
        Try
            ' All three non-key columns are overwritten. A Nothing decValue stores NULL, so this
            ' cannot leave a column unchanged; the selected-fields overload below does that.
            Dim strSQL As String = _
                "UPDATE [Size] SET " & _
                    "[fldSizeDescription] = @fldSizeDescription, [fldSizeActive] = @fldSizeActive, [fldSizeValue] = @fldSizeValue " & _
                "WHERE [fldSizeID] = @fldSizeID"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' The key is used only in the WHERE clause, so it cannot be changed through
                    ' this method.
                    cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                    cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = strfldSizeDescription
                    cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = blnfldSizeActive
                    If decfldSizeValue Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = decfldSizeValue
                    End If

                    ' The affected-row count is ignored. An ID with no matching record changes
                    ' nothing and raises no error.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Update: Error updating record in table ""Size"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Update method. Opens its own connection to the database.
    ''' </summary>
    ''' <param name="drRow">DataRow of type "Size" to be updated</param>
    Friend Overloads Shared Sub Update(ByVal drRow As clsDrSize)
        Try
            ' This is the same full-row update, with values taken from a clsDrSize row.
            Dim strSQL As String = _
                "UPDATE [Size] SET " & _
                    "[fldSizeDescription] = @fldSizeDescription, [fldSizeActive] = @fldSizeActive, [fldSizeValue] = @fldSizeValue " & _
                "WHERE [fldSizeID] = @fldSizeID"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' The row's fldSizeID cell selects which record is updated; the other three
                    ' cells supply the new values, with DBNull cells stored as NULL.
                    cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                    cmdToExecute.Parameters.Add("@fldSizeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSizeDescription)
                    cmdToExecute.Parameters.Add("@fldSizeActive", SqlDbType.Bit).Value = drRow(FieldNamefldSizeActive)
                    cmdToExecute.Parameters.Add("@fldSizeValue", SqlDbType.Money).Value = drRow(FieldNamefldSizeValue)

                    ' As in the argument-based update, a key that matches no record is silently
                    ' ignored.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Update: Error updating record in table ""Size"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Update method for selected fields. Opens its own connection to the database.
    ''' </summary>
    ''' <param name="lngfldSizeID"></param>
    ''' <param name="aspParams">Parameters named "@" followed by the field name</param>
    Friend Overloads Shared Sub Update(ByVal lngfldSizeID As Long, _
        ByVal ParamArray aspParams As SqlParameter())
        ' This overload builds the SET list from the caller's parameters, so only the named
        ' columns change and all others keep their stored values.
        Dim strSQL As String
        Dim lstSetClauses As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' A name without "@" cannot be used as a SQL variable. The ApplicationException
                ' thrown here is caught by the general handler below and rewrapped with the
                ' "clsDbSize.Update" prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with its leading "@" characters trimmed.
                ' For example, "@fldSizeActive" produces "[fldSizeActive] = @fldSizeActive".
                lstSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With parameters "@fldSizeActive" and "@fldSizeValue", this gives "UPDATE [Size] SET
            ' [fldSizeActive] = @fldSizeActive, [fldSizeValue] = @fldSizeValue WHERE [fldSizeID] =
            ' @fldSizeID". With no parameters, the SET list is empty, the statement is not valid
            ' SQL, and it fails when executed.
            strSQL = "UPDATE [Size] SET " & String.Join(", ", lstSetClauses.ToArray()) & " WHERE [fldSizeID] = @fldSizeID"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' The key parameter is added separately, so callers pass only the columns to
                    ' change and not @fldSizeID.
                    cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                    ' The caller's SqlParameter objects are added as they are, so their declared
                    ' types, sizes and values, including DBNull for NULL, go straight to the
                    ' server.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' The affected-row count is ignored here as well, so an unknown ID changes
                    ' nothing and raises no error.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSize.Update: Error updating record in table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


End Class
