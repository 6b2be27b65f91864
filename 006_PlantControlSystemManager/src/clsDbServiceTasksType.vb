' Gives the program shared routines that write rows to the ServiceTasksType table, which holds an
' identity key, a description and an active flag. Each routine builds one parameterised INSERT or
' UPDATE, types its parameters from the field constants declared below, and runs it with a
' 30-second timeout. The overloads fall into three groups: some open and close their own
' connection from modGlobals.Connection.PcsConnectionString, some use a connection the caller has
' already opened, and some also enlist a caller's transaction. Auto-key inserts read the new key
' back with SELECT @@Identity on the same connection, while manual-key inserts write a key the
' caller chooses. Every routine rethrows ThreadAbortException unchanged and wraps any other
' failure in an ApplicationException that names the method and the table.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbServiceTasksType
    
    
    '*******************************************************************************
    'Properties for Table: ServiceTasksType
    'fldServiceTasksTypeID - BIGINT
    Public Const FieldNamefldServiceTasksTypeID As String = "fldServiceTasksTypeID"
    ''' <summary>
    ''' Each column is described by two constants. The name constant is the key used to read or
    ''' write a clsDrServiceTasksType row, and the SqlDbType constant is used when adding the
    ''' matching SqlParameter. BigInt carries the 64-bit key held by the Long arguments and return
    ''' values.
    ''' </summary>
    Public Const FieldTypefldServiceTasksTypeID As SqlDbType = SqlDbType.BigInt
    'fldServiceTasksTypeDescription - VARCHAR
    Public Const FieldNamefldServiceTasksTypeDescription As String = "fldServiceTasksTypeDescription"
    ''' <summary>
    ''' VarChar is declared without a size, so each description parameter takes its length from the
    ''' value assigned to it at call time.
    ''' </summary>
    Public Const FieldTypefldServiceTasksTypeDescription As SqlDbType = SqlDbType.VarChar
    'fldServiceTasksTypeActive - BIT
    Public Const FieldNamefldServiceTasksTypeActive As String = "fldServiceTasksTypeActive"
    ''' <summary>
    ''' Bit receives the Boolean active flag: True is stored as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypefldServiceTasksTypeActive As SqlDbType = SqlDbType.Bit
    '*******************************************************************************
    
    
    Public Sub New()
        
        ' The insert and update routines are Shared and are called without an instance, so
        ' construction does nothing beyond the base call.
        MyBase.New
    End Sub
    
    
    '**********************************************************************************************
    'Name: Insert
    'Desc: Writes a new record to the ServiceTasksType table.
    '**********************************************************************************************
    Friend Shared Function Insert(ByVal strfldServiceTasksTypeDescription As String, ByVal blnfldServiceTasksTypeActive As Boolean) As Long
        ' This pattern repeats in every routine below. ThreadAbortException is rethrown as it is,
        ' so an aborting thread is not reported as a database error. Any other exception,
        ' including SqlException, connection failures and conversion errors, becomes an
        ' ApplicationException whose message is prefixed with the method and table and whose
        ' InnerException keeps the original.
        Try 
            ' The ID column is left out so that SQL Server assigns the identity value. The
            ' description and flag are bound as parameters rather than joined into the SQL text.
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            ' The connection is created for this call alone and disposed by Using, so the insert
            ' and the identity read below share one session and nothing stays open after the
            ' method returns.
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    ' Thirty seconds per command; a statement running longer raises a timeout
                    ' SqlException, which the Catch wraps.
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = strfldServiceTasksTypeDescription
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = blnfldServiceTasksTypeActive
                    ' The affected-row count is discarded, and any error raised by the server
                    ' arrives as a SqlException in the Catch below.
                    cmdCommand.ExecuteNonQuery
                End Using
                ' @@Identity returns the last identity value generated in the current session.
                ' That is why this query must run on cnConnection after the insert; on a new
                ' connection it would return NULL.
                Using cmdCommand As SqlCommand = New SqlCommand("SELECT @@Identity", cnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The scalar comes back as a Decimal, which CLng narrows to Long, so an
                    ' identity of 42 returns 42. A DBNull result would make the conversion throw,
                    ' and that surfaces as the wrapped ApplicationException.
                    Insert = CLng(cmdCommand.ExecuteScalar)
                End Using
                cnConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Insert: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Function
    
    '**********************************************************************************************
    'Name: Insert
    'Desc: Writes a new record to the ServiceTasksType table with all fields specified.
    '**********************************************************************************************
    Friend Shared Sub Insert(ByVal lngfldServiceTasksTypeID As Long, ByVal strfldServiceTasksTypeDescription As String, ByVal blnfldServiceTasksTypeActive As Boolean)
        Try 
            ' IDENTITY_INSERT is switched ON only for this batch so the identity column accepts
            ' the caller's explicit key. It is switched OFF again in the same text so the setting
            ' does not stay on for the session.
            Dim strSQL As String = "SET IDENTITY_INSERT [ServiceTasksType] ON; INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeID, @fldServiceTasksTypeDescription, @fldServiceTasksTypeActive); SET IDENTITY_INSERT [ServiceTasksType] OFF"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The caller's key is written as given. Nothing is returned because the caller
                    ' already holds the key.
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = lngfldServiceTasksTypeID
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = strfldServiceTasksTypeDescription
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = blnfldServiceTasksTypeActive
                    cmdCommand.ExecuteNonQuery
                End Using
                cnConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Insert: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: InsertAutoKeys
    'Desc: Writes a new record to the ServiceTasksType table using a ServiceTasksType DataRow.
    '**********************************************************************************************
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbServiceTasksType.clsDrServiceTasksType)
        Try 
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' Values are read through the row's name indexer using the field-name
                    ' constants, so the row must carry columns with exactly these names.
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = drRow(FieldNamefldServiceTasksTypeDescription)
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = drRow(FieldNamefldServiceTasksTypeActive)
                    cmdCommand.ExecuteNonQuery
                End Using
                ' This runs on the same connection right after the insert, so @@Identity reports
                ' the key that insert just generated.
                Using cmdCommand As SqlCommand = New SqlCommand("SELECT @@Identity", cnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The new key is written back into the row's ID column as the raw
                    ' ExecuteScalar result, without the CLng step used by Insert. Afterwards the
                    ' row holds the key the database assigned (42, for example), which
                    ' Update(drRow) then uses in its WHERE clause.
                    drRow(FieldNamefldServiceTasksTypeID) = cmdCommand.ExecuteScalar
                End Using
                cnConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.InsertAutoKeys: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: InsertManualKeys
    'Desc: Writes a new record to the ServiceTasksType table using a ServiceTasksType DataRow.
    '**********************************************************************************************
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbServiceTasksType.clsDrServiceTasksType)
        Try 
            ' This is the same ON/insert/OFF batch as the explicit-key Insert. The key comes from
            ' the row, so it must already hold a value before the call.
            Dim strSQL As String = "SET IDENTITY_INSERT [ServiceTasksType] ON; INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeID, @fldServiceTasksTypeDescription, @fldServiceTasksTypeActive); SET IDENTITY_INSERT [ServiceTasksType] OFF"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' Unlike InsertAutoKeys, the row's existing ID is sent and nothing is written
                    ' back into the row.
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = drRow(FieldNamefldServiceTasksTypeID)
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = drRow(FieldNamefldServiceTasksTypeDescription)
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = drRow(FieldNamefldServiceTasksTypeActive)
                    cmdCommand.ExecuteNonQuery
                End Using
                cnConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Insert: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: Insert
    'Desc: Writes a new record to the ServiceTasksType table.
    '**********************************************************************************************
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldServiceTasksTypeDescription As String, ByVal blnfldServiceTasksTypeActive As Boolean) As Long
        Try 
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            ' The caller's connection is used as given. ExecuteNonQuery requires it to be open
            ' already, and it is neither opened nor closed here, so the caller controls its
            ' lifetime and can run several inserts on one session.
            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = strfldServiceTasksTypeDescription
                cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = blnfldServiceTasksTypeActive
                cmdCommand.ExecuteNonQuery
            End Using
            ' Reusing scConnection keeps the identity read in the same session as the insert just
            ' above, so it reports that insert's key.
            Using cmdCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmdCommand.CommandTimeout = 30
                ' The same Decimal-to-Long conversion as the self-connecting Insert; a DBNull
                ' result throws and is wrapped.
                Insert = CLng(cmdCommand.ExecuteScalar)
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Insert: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Function
    
    '**********************************************************************************************
    'Name: Insert
    'Desc: Writes a new record to the ServiceTasksType table with all fields specified.
    '**********************************************************************************************
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldServiceTasksTypeID As Long, ByVal strfldServiceTasksTypeDescription As String, ByVal blnfldServiceTasksTypeActive As Boolean)
        Try 
            ' This statement writes the ID column without switching IDENTITY_INSERT. It is
            ' accepted only if IDENTITY_INSERT is already ON for ServiceTasksType in the session
            ' behind scConnection.
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeID, @fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = lngfldServiceTasksTypeID
                cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = strfldServiceTasksTypeDescription
                cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = blnfldServiceTasksTypeActive
                cmdCommand.ExecuteNonQuery
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Insert: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: InsertAutoKeys
    'Desc: Writes a new record to the ServiceTasksType table using a ServiceTasksType DataRow.
    '**********************************************************************************************
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbServiceTasksType.clsDrServiceTasksType)
        Try 
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                ' The description and flag come from the row through the field-name constants,
                ' just as in the self-connecting InsertAutoKeys.
                cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = drRow(FieldNamefldServiceTasksTypeDescription)
                cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = drRow(FieldNamefldServiceTasksTypeActive)
                cmdCommand.ExecuteNonQuery
            End Using
            Using cmdCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmdCommand.CommandTimeout = 30
                ' The generated key is stored back into the row unconverted, so the row can later
                ' be passed to Update(drRow).
                drRow(FieldNamefldServiceTasksTypeID) = cmdCommand.ExecuteScalar
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.InsertAutoKeys: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: InsertManualKeys
    'Desc: Writes a new record to the ServiceTasksType table using a ServiceTasksType DataRow.
    '**********************************************************************************************
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbServiceTasksType.clsDrServiceTasksType)
        Try 
            ' As with the explicit-key Insert on a caller's connection, the ID column is written
            ' directly. This succeeds only when IDENTITY_INSERT is already ON for the table on
            ' scConnection.
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeID, @fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                ' The key is whatever the row's ID column holds when the call is made.
                cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = drRow(FieldNamefldServiceTasksTypeID)
                cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = drRow(FieldNamefldServiceTasksTypeDescription)
                cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = drRow(FieldNamefldServiceTasksTypeActive)
                cmdCommand.ExecuteNonQuery
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Insert: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: Insert
    'Desc: Writes a new record to the ServiceTasksType table as part of a transaction.
    '**********************************************************************************************
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldServiceTasksTypeDescription As String, ByVal blnfldServiceTasksTypeActive As Boolean) As Long
        Try 
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            ' Passing stTransaction enlists the command. SqlClient refuses to run a command on a
            ' connection with a pending transaction unless that transaction is assigned to it.
            ' Committing or rolling back remains the caller's job.
            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = strfldServiceTasksTypeDescription
                cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = blnfldServiceTasksTypeActive
                cmdCommand.ExecuteNonQuery
            End Using
            ' The identity read uses the same connection and transaction as the insert so that it
            ' runs in the same session. If the caller later rolls back, the returned key refers to
            ' no stored row.
            Using cmdCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                Insert = CLng(cmdCommand.ExecuteScalar)
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Insert: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Function
    
    '**********************************************************************************************
    'Name: Insert
    'Desc: Writes a new record to the ServiceTasksType table as part of a transaction using all
    'fields specified.
    '**********************************************************************************************
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldServiceTasksTypeID As Long, ByVal strfldServiceTasksTypeDescription As String, ByVal blnfldServiceTasksTypeActive As Boolean)
        Try 
            ' The same precondition applies as for the non-transactional explicit-key overload:
            ' IDENTITY_INSERT must already be ON for the table in this session.
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeID, @fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = lngfldServiceTasksTypeID
                cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = strfldServiceTasksTypeDescription
                cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = blnfldServiceTasksTypeActive
                cmdCommand.ExecuteNonQuery
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Insert: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: InsertAutoKeys
    'Desc: Writes a new record to the ServiceTasksType table as part of a transaction using a
    'ServiceTasksType DataRow.
    '**********************************************************************************************
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbServiceTasksType.clsDrServiceTasksType)
        Try 
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            ' The insert and the identity read below are both bound to stTransaction, so both take
            ' part in the caller's transaction.
            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = drRow(FieldNamefldServiceTasksTypeDescription)
                cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = drRow(FieldNamefldServiceTasksTypeActive)
                cmdCommand.ExecuteNonQuery
            End Using
            Using cmdCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' The key written back into the row is only kept in the table if the caller
                ' commits; after a rollback the row still holds a key that no stored record has.
                drRow(FieldNamefldServiceTasksTypeID) = cmdCommand.ExecuteScalar
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.InsertAutoKeys: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: InsertManualKeys
    'Desc: Writes a new record to the ServiceTasksType table using a ServiceTasksType DataRow.
    '**********************************************************************************************
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbServiceTasksType.clsDrServiceTasksType)
        Try 
            ' The row's ID is inserted as given inside the caller's transaction, and
            ' IDENTITY_INSERT must already be ON for the table on this session.
            Dim strSQL As String = "INSERT INTO [ServiceTasksType] ([fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive]) VALUES (@fldServiceTasksTypeID, @fldServiceTasksTypeDescription, @fldServiceTasksTypeActive)"
            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = drRow(FieldNamefldServiceTasksTypeID)
                cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = drRow(FieldNamefldServiceTasksTypeDescription)
                cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = drRow(FieldNamefldServiceTasksTypeActive)
                cmdCommand.ExecuteNonQuery
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Insert: Error inserting record to table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: Update
    'Desc: Updates one or more values for a given ServiceTasksType record.
    '**********************************************************************************************
    Friend Shared Sub Update(ByVal lngfldServiceTasksTypeID As Long, ByVal strfldServiceTasksTypeDescription As String, ByVal blnfldServiceTasksTypeActive As Boolean)
        Try 
            ' Every non-key column is overwritten, while the ID only selects the row and is never
            ' changed. If no row has that ID, zero rows are affected and the method returns
            ' without error, because the count is not checked.
            Dim strSQL As String = "UPDATE [ServiceTasksType] SET [fldServiceTasksTypeDescription] = @fldServiceTasksTypeDescription, [fldServiceTasksTypeActive] = @fldServiceTasksTypeActive WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            ' As with the self-connecting inserts, a new connection is opened for this one
            ' statement and disposed on exit.
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = lngfldServiceTasksTypeID
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = strfldServiceTasksTypeDescription
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = blnfldServiceTasksTypeActive
                    cmdCommand.ExecuteNonQuery
                End Using
                cnConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Update: Error updating record in table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: Update
    'Desc: Updates one or more values for a given ServiceTasksType record.
    '**********************************************************************************************
    Friend Shared Sub Update(ByVal drRow As clsDbServiceTasksType.clsDrServiceTasksType)
        Try 
            Dim strSQL As String = "UPDATE [ServiceTasksType] SET [fldServiceTasksTypeDescription] = @fldServiceTasksTypeDescription, [fldServiceTasksTypeActive] = @fldServiceTasksTypeActive WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The key comes from the row's ID column, which InsertAutoKeys fills in after
                    ' an insert, so a row inserted that way can be updated directly.
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = drRow(FieldNamefldServiceTasksTypeID)
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = drRow(FieldNamefldServiceTasksTypeDescription)
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = drRow(FieldNamefldServiceTasksTypeActive)
                    cmdCommand.ExecuteNonQuery
                End Using
                cnConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Update: Error updating record in table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: Update
    'Desc: Updates one or more values for a given ServiceTasksType record.
    '**********************************************************************************************
    Friend Shared Sub Update(ByVal lngfldServiceTasksTypeID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim alstrParamList As List(Of String) = New List(Of String)
        Try 
            ' One SET item is built for each caller parameter, using the parameter's name without
            ' the @ as the column name. For example, a parameter named @fldServiceTasksTypeActive
            ' yields [fldServiceTasksTypeActive] = @fldServiceTasksTypeActive.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This check runs inside the Try, so the message reaches the caller wrapped in
                    ' the general Update ApplicationException rather than on its own.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading @, so @@x would also map to [x]. Names are not
                ' checked against the table's columns, so a misspelled name fails only at the
                ' server.
                alstrParamList.Add("[" & spParam.ParameterName.TrimStart(New Char(){"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With parameters @a and @b the statement reads SET [a] = @a, [b] = @b WHERE the ID
            ' matches. With no parameters the SET list is empty, the server rejects the statement,
            ' and the error reaches the Catch.
            strSQL = "UPDATE [ServiceTasksType] SET " & String.Join(", ", alstrParamList.ToArray) & " WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The key parameter is added under a fixed name before the caller's
                    ' parameters. A caller parameter with that same name would therefore duplicate
                    ' it.
                    cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = lngfldServiceTasksTypeID
                    ' AddRange attaches the caller's SqlParameter objects themselves. SqlClient
                    ' throws if a parameter already belongs to another command's collection, so
                    ' each call needs new parameter objects.
                    cmdCommand.Parameters.AddRange(aspParams)
                    cmdCommand.ExecuteNonQuery
                End Using
                cnConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Update: Error updating record in table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
    '**********************************************************************************************
    'Name: Update
    'Desc: Updates one or more values for a given ServiceTasksType record.
    '**********************************************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldServiceTasksTypeID As Long, ByVal strfldServiceTasksTypeDescription As String, ByVal blnfldServiceTasksTypeActive As Boolean)
        Try 
            Dim strSQL As String = "UPDATE [ServiceTasksType] SET [fldServiceTasksTypeDescription] = @fldServiceTasksTypeDescription, [fldServiceTasksTypeActive] = @fldServiceTasksTypeActive WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            ' Uses the caller's open connection without opening or closing it. No transaction is
            ' attached, so if one is pending on scConnection SqlClient refuses to run the command
            ' and the failure is wrapped below.
            Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                ' As in the other Update overloads, the ID only selects the row. A missing ID
                ' changes nothing and raises no error.
                cmdCommand.Parameters.Add("@fldServiceTasksTypeID", clsDbServiceTasksType.FieldTypefldServiceTasksTypeID).Value = lngfldServiceTasksTypeID
                cmdCommand.Parameters.Add("@fldServiceTasksTypeDescription", clsDbServiceTasksType.FieldTypefldServiceTasksTypeDescription).Value = strfldServiceTasksTypeDescription
                cmdCommand.Parameters.Add("@fldServiceTasksTypeActive", clsDbServiceTasksType.FieldTypefldServiceTasksTypeActive).Value = blnfldServiceTasksTypeActive
                cmdCommand.ExecuteNonQuery
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbServiceTasksType.Update: Error updating record in table """ & "ServiceTasksType" & """: " & ex.Message, ex)
        Finally
        End Try
    End Sub
    
End Class
