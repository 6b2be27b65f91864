' Writes rows of the CaterCareProcessedFile table. It inserts rows with either a server-generated
' or a caller-chosen ProcessedFileID, and it updates existing rows by that ID. Each operation
' takes either separate values or a clsRalbetoDrCaterCareProcessedFile row, whose columns are read
' through the field-name constants. Each also comes in three connection modes: a private
' connection opened from Connection.RalbetoConnectionString, a connection the caller has already
' opened, or that connection plus a transaction. Auto-key inserts run the INSERT and then SELECT
' @@Identity on the same connection to learn the new key, which they either return or write back
' into the row. Every failure except a thread abort is rethrown as an ApplicationException naming
' the method and table.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCaterCareProcessedFile

#Region "Field Definitions"

    ''' <summary>
    ''' Column names of CaterCareProcessedFile. The row-based methods use them as keys when reading
    ''' and writing clsRalbetoDrCaterCareProcessedFile values, so renaming a column means changing
    ''' the constant here.
    ''' </summary>
    Public Const FieldNameProcessedFileID As String = "ProcessedFileID"
    ''' <summary>
    ''' Each FieldType constant records the SqlDbType of the column named just above it, and it
    ''' matches the type given to that column's parameter in every command below.
    ''' </summary>
    Public Const FieldTypeProcessedFileID As SqlDbType = SqlDbType.Int
    Public Const FieldNameFileType As String = "FileType"
    Public Const FieldTypeFileType As SqlDbType = SqlDbType.Int
    Public Const FieldNameSupplier As String = "Supplier"
    Public Const FieldTypeSupplier As SqlDbType = SqlDbType.Int
    Public Const FieldNameIdentifier As String = "Identifier"
    ''' <summary>
    ''' Identifier is Unicode text, while Disposition below is VarChar and is therefore sent as
    ''' non-Unicode text.
    ''' </summary>
    Public Const FieldTypeIdentifier As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameDisposition As String = "Disposition"
    Public Const FieldTypeDisposition As SqlDbType = SqlDbType.VarChar

#End Region   ' #Region "Field Definitions ..."

#Region "Data Inserting Subroutines"

    Friend Shared Function Insert(intFileType As Integer, intSupplier As Integer, strIdentifier As String, strDisposition As String) As Integer

        Dim strSqlCommand As String
        Dim intProcessedFileID As Integer

        Try
            ' Only the four non-key columns are listed, so the server fills ProcessedFileID from
            ' the identity column.
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@FileType, @Supplier, @Identifier, @Disposition)"
            ' The connection is opened here, and Using disposes it on every path, including when
            ' an exception is wrapped below.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    ' The limit is fifteen seconds per command, half of SqlCommand's default of
                    ' 30. A slower call fails with a SqlException, which is then wrapped in the
                    ' ApplicationException below.
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = intFileType
                    scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = intSupplier
                    ' Passing Nothing for a string leaves the parameter without a value, which the
                    ' server rejects as not supplied. That failure comes back wrapped like any
                    ' other.
                    scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = strIdentifier
                    scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = strDisposition
                    scCommand.ExecuteNonQuery()
                End Using

                ' @@Identity is kept per session, so it must be read on the same open connection
                ' right after the INSERT. A fresh connection would not see the value this INSERT
                ' produced.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 15
                    ' @@Identity comes back as a decimal, which CInt narrows to Integer.
                    intProcessedFileID = CInt(scCommand.ExecuteScalar)
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped. Every other exception becomes an
            ' ApplicationException that keeps the original as InnerException.
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Insert: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

        Return intProcessedFileID

    End Function   ' Insert

    ''' <summary>
    ''' Inserts a row with a ProcessedFileID chosen by the caller. A duplicate key makes the server
    ''' reject the INSERT, and that error is wrapped like the others. IDENTITY_INSERT is switched on
    ''' for the table around the insert, so the identity column takes the explicit value.
    ''' </summary>
    Friend Shared Sub Insert(intProcessedFileID As Integer, intFileType As Integer, intSupplier As Integer, strIdentifier As String, strDisposition As String)

        Dim strSqlCommand As String

        Try
            ' IDENTITY_INSERT is a session setting, so the ON, the INSERT and the OFF are sent as
            ' one batch on the same connection.
            strSqlCommand = "SET IDENTITY_INSERT [CaterCareProcessedFile] ON; INSERT INTO [CaterCareProcessedFile] " & _
                            "([ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@ProcessedFileID, @FileType, @Supplier, @Identifier, @Disposition); SET IDENTITY_INSERT [CaterCareProcessedFile] OFF"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The explicit key is accepted for the identity column only because this batch
                    ' switched IDENTITY_INSERT on first.
                    scCommand.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = intProcessedFileID
                    scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = intFileType
                    scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = intSupplier
                    scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = strIdentifier
                    scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = strDisposition
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Insert: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' Insert

    ''' <summary>
    ''' Inserts the values held in drRow, then stores the server-generated key back into the row's
    ''' ProcessedFileID column, so the caller reads the new key from the row rather than from a
    ''' return value. Any ProcessedFileID already in the row is left out of the INSERT and then
    ''' overwritten.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrCaterCareProcessedFile)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@FileType, @Supplier, @Identifier, @Disposition)"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Row values are passed as objects and converted to the declared SqlDbType
                    ' when the command runs. A value that cannot be converted fails at that point
                    ' and is wrapped below.
                    scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = drRow(FieldNameFileType)
                    scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = drRow(FieldNameSupplier)
                    scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = drRow(FieldNameIdentifier)
                    scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = drRow(FieldNameDisposition)
                    scCommand.ExecuteNonQuery()
                End Using

                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 15
                    ' The scalar is assigned as returned, without CInt, so the row's own indexer
                    ' decides how the decimal from @@Identity is stored.
                    drRow(FieldNameProcessedFileID) = scCommand.ExecuteScalar()
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.InsertAutoKeys: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' InsertAutoKeys

    ''' <summary>
    ''' Inserts drRow with the ProcessedFileID it already holds, on its own connection. Like the
    ''' value-based overload, it switches IDENTITY_INSERT on for that batch. A key already in use
    ''' makes the server reject the row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrCaterCareProcessedFile)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "SET IDENTITY_INSERT [CaterCareProcessedFile] ON; INSERT INTO [CaterCareProcessedFile] " & _
                            "([ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@ProcessedFileID, @FileType, @Supplier, @Identifier, @Disposition); SET IDENTITY_INSERT [CaterCareProcessedFile] OFF"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = drRow(FieldNameProcessedFileID)
                    scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = drRow(FieldNameFileType)
                    scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = drRow(FieldNameSupplier)
                    scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = drRow(FieldNameIdentifier)
                    scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = drRow(FieldNameDisposition)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Insert: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' InsertManualKeys

    ''' <summary>
    ''' Works like the self-contained key-returning Insert, but on a connection the caller supplies.
    ''' The connection must already be open. This method neither opens nor closes it, so the caller
    ''' keeps ownership and can run further statements on it.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, intFileType As Integer, intSupplier As Integer, strIdentifier As String, strDisposition As String) As Integer

        Dim strSqlCommand As String
        Dim intProcessedFileID As Integer

        Try
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@FileType, @Supplier, @Identifier, @Disposition)"
            ' If the caller's connection has a pending local transaction, a command created
            ' without that transaction fails on execution. The overloads taking a SqlTransaction
            ' cover that case.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = intFileType
                scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = intSupplier
                scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = strIdentifier
                scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = strDisposition
                scCommand.ExecuteNonQuery()
            End Using

            ' This runs on the caller's connection, the same session that ran the INSERT, so
            ' @@Identity refers to this insert.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 15
                intProcessedFileID = CInt(scCommand.ExecuteScalar)
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Insert: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

        Return intProcessedFileID

    End Function   ' Insert

    ''' <summary>
    ''' Inserts with a caller-chosen ProcessedFileID on the caller's connection. Unlike the
    ''' self-contained version, it does not turn IDENTITY_INSERT on. The insert is accepted only if
    ''' the caller has already enabled it for this table on that connection.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, intProcessedFileID As Integer, intFileType As Integer, intSupplier As Integer, strIdentifier As String, strDisposition As String)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@ProcessedFileID, @FileType, @Supplier, @Identifier, @Disposition)"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = intProcessedFileID
                scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = intFileType
                scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = intSupplier
                scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = strIdentifier
                scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = strDisposition
                scCommand.ExecuteNonQuery()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Insert: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' Insert

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection. The new key is written into
    ''' drRow's ProcessedFileID column, and the connection is left open.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, ByVal drRow As clsRalbetoDrCaterCareProcessedFile)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@FileType, @Supplier, @Identifier, @Disposition)"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = drRow(FieldNameFileType)
                scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = drRow(FieldNameSupplier)
                scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = drRow(FieldNameIdentifier)
                scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = drRow(FieldNameDisposition)
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 15
                drRow(FieldNameProcessedFileID) = scCommand.ExecuteScalar()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.InsertAutoKeys: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' InsertAutoKeys

    ''' <summary>
    ''' Row-based manual-key insert on the caller's connection. As with the matching value-based
    ''' overload, IDENTITY_INSERT must already be on for this table in that session.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, ByVal drRow As clsRalbetoDrCaterCareProcessedFile)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@ProcessedFileID, @FileType, @Supplier, @Identifier, @Disposition)"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = drRow(FieldNameProcessedFileID)
                scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = drRow(FieldNameFileType)
                scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = drRow(FieldNameSupplier)
                scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = drRow(FieldNameIdentifier)
                scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = drRow(FieldNameDisposition)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Insert: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' InsertManualKeys

    Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, intFileType As Integer, intSupplier As Integer, strIdentifier As String, strDisposition As String) As Integer

        Dim strSqlCommand As String
        Dim intProcessedFileID As Integer

        Try
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@FileType, @Supplier, @Identifier, @Disposition)"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = intFileType
                scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = intSupplier
                scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = strIdentifier
                scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = strDisposition
                scCommand.ExecuteNonQuery()
            End Using

            ' Reading @@Identity inside the same transaction keeps the read on the session that
            ' created the row.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                intProcessedFileID = CInt(scCommand.ExecuteScalar)
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Insert: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

        Return intProcessedFileID

    End Function   ' Insert

    ''' <summary>
    ''' Manual-key insert within the caller's transaction. IDENTITY_INSERT is not set here, so the
    ''' caller must have turned it on for this table in that session. Committing or rolling back is
    ''' left to the caller.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, intProcessedFileID As Integer, intFileType As Integer, intSupplier As Integer, strIdentifier As String, strDisposition As String)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@ProcessedFileID, @FileType, @Supplier, @Identifier, @Disposition)"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = intProcessedFileID
                scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = intFileType
                scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = intSupplier
                scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = strIdentifier
                scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = strDisposition
                scCommand.ExecuteNonQuery()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Insert: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' Insert

    ''' <summary>
    ''' Row-based auto-key insert within the caller's transaction. The key written into drRow stays
    ''' in the row object even if the transaction is later rolled back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrCaterCareProcessedFile)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@FileType, @Supplier, @Identifier, @Disposition)"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = drRow(FieldNameFileType)
                scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = drRow(FieldNameSupplier)
                scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = drRow(FieldNameIdentifier)
                scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = drRow(FieldNameDisposition)
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                drRow(FieldNameProcessedFileID) = scCommand.ExecuteScalar()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.InsertAutoKeys: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' InsertAutoKeys

    ''' <summary>
    ''' Row-based manual-key insert within the caller's transaction. It has the same IDENTITY_INSERT
    ''' precondition as the other caller-connection manual-key overloads, and it leaves commit and
    ''' rollback to the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrCaterCareProcessedFile)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "INSERT INTO [CaterCareProcessedFile] " & _
                            "([ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition]) " & _
                            "VALUES (@ProcessedFileID, @FileType, @Supplier, @Identifier, @Disposition)"
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = drRow(FieldNameProcessedFileID)
                scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = drRow(FieldNameFileType)
                scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = drRow(FieldNameSupplier)
                scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = drRow(FieldNameIdentifier)
                scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = drRow(FieldNameDisposition)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Insert: " & _
                    "Error inserting record to table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' InsertManualKeys

#End Region   ' #Region "Data Inserting Subroutines ..."

#Region "Data Updating Subroutines"

    ''' <summary>
    ''' Overwrites FileType, Supplier, Identifier and Disposition of the row whose ProcessedFileID
    ''' matches, using a connection of its own. The key only locates the row and is never changed.
    ''' If no row has that ID, the UPDATE changes nothing and no error is raised, because the
    ''' affected-row count from ExecuteNonQuery is not examined.
    ''' </summary>
    Friend Shared Sub Update(intProcessedFileID As Integer, intFileType As Integer, intSupplier As Integer, strIdentifier As String, strDisposition As String)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "UPDATE [CaterCareProcessedFile] SET " & _
                            "[FileType] = @FileType, [Supplier] = @Supplier, " & _
                            "[Identifier] = @Identifier, [Disposition] = @Disposition " & _
                            "WHERE [ProcessedFileID] = @ProcessedFileID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = intProcessedFileID
                    scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = intFileType
                    scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = intSupplier
                    scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = strIdentifier
                    scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = strDisposition
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Update: " & _
                    "Error updating record in table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' Update

    ''' <summary>
    ''' Row-based Update: the ProcessedFileID held in drRow selects the target row, and the other
    ''' four columns are copied from drRow. Nothing is written back into drRow.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrCaterCareProcessedFile)

        Dim strSqlCommand As String

        Try
            strSqlCommand = "UPDATE [CaterCareProcessedFile] SET " & _
                            "[FileType] = @FileType, [Supplier] = @Supplier, " & _
                            "[Identifier] = @Identifier, [Disposition] = @Disposition " & _
                            "WHERE [ProcessedFileID] = @ProcessedFileID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The row's ProcessedFileID must match a stored row. A row filled by
                    ' InsertAutoKeys already carries the key the server assigned.
                    scCommand.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = drRow(FieldNameProcessedFileID)
                    scCommand.Parameters.Add("@FileType", SqlDbType.Int).Value = drRow(FieldNameFileType)
                    scCommand.Parameters.Add("@Supplier", SqlDbType.Int).Value = drRow(FieldNameSupplier)
                    scCommand.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = drRow(FieldNameIdentifier)
                    scCommand.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = drRow(FieldNameDisposition)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Update: " & _
                    "Error updating record in table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try

    End Sub   ' Update


#End Region   ' #Region "Data Updating Subroutines ..."

End Class
