' Writes rows into the CreditLines table through a set of shared Insert overloads that differ in
' two ways: how the connection is obtained, and how the CreditLineID key is produced. The
' connection is either opened here from modGlobals.Connection.RalbetoConnectionString, supplied
' already open by the caller, or supplied together with a SqlTransaction. The key is either left
' to the database and read back with SELECT @@Identity, or given explicitly. Values arrive either
' as typed arguments, where Nothing in the two nullable accepted amounts becomes SQL NULL, or from
' a row of the nested clsRalbetoDrCreditLines type indexed by the FieldName constants. Every
' method wraps failures in an ApplicationException naming the table, except ThreadAbortException,
' and Option Strict Off lets Object results be assigned to Int32 and to parameters without casts.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCreditLines

#Region " Field Name And Type Constants "

    ''' <summary>
    ''' Used as the indexer key in the row-driven inserts; for this column it is also where
    ''' InsertAutoKeys writes back the key generated by the database.
    ''' </summary>
    Public Const FieldNameCreditLineID As String = "CreditLineID"
    ''' <summary>
    ''' Each FieldName constant is paired with a FieldType constant giving that column's SqlDbType;
    ''' the parameter declarations below write the same types inline (Int for the keys, Decimal for
    ''' quantities and amounts).
    ''' </summary>
    Public Const FieldTypeCreditLineID As SqlDbType = SqlDbType.Int

    Public Const FieldNameCreditID As String = "CreditID"
    Public Const FieldTypeCreditID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductID As String = "ProductID"
    Public Const FieldTypeProductID As SqlDbType = SqlDbType.Int

    Public Const FieldNameRequestedQuantity As String = "RequestedQuantity"
    Public Const FieldTypeRequestedQuantity As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameRequestedLineTotalExTax As String = "RequestedLineTotalExTax"
    Public Const FieldTypeRequestedLineTotalExTax As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameAcceptedQuantity As String = "AcceptedQuantity"
    Public Const FieldTypeAcceptedQuantity As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameAcceptedLineTotalExTax As String = "AcceptedLineTotalExTax"
    Public Const FieldTypeAcceptedLineTotalExTax As SqlDbType = SqlDbType.Decimal

#End Region

#Region " Insert Methods "


    ''' <summary>
    ''' Opens its own connection, inserts one line with CreditLineID left to the database, and
    ''' returns the generated key. Example: Insert(5, 12, 3.5D, 70D, Nothing, Nothing) stores
    ''' CreditID 5, ProductID 12, quantity 3.5, total 70 and NULL in both accepted columns, then
    ''' returns the new CreditLineID read back on the same connection.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal intCreditID As Int32, ByVal intProductID As Int32, ByVal decRequestedQuantity As Decimal, ByVal decRequestedLineTotalExTax As Decimal, ByVal decAcceptedQuantity As Nullable(Of Decimal), ByVal decAcceptedLineTotalExTax As Nullable(Of Decimal)) As Int32

        '---------------------------------------------
        'Insert row and Return Identity "Auto Number"
        '---------------------------------------------
        Dim intLastCreditLineIdentity As Int32
        ' Any failure inside, including opening the connection, SQL errors and the conversion of
        ' the key, is caught below and rethrown as an ApplicationException that names the table.
        Try
            ' CreditLineID is left out of the column list so the database assigns it; each @name
            ' here must match a name added to Parameters below, or the command fails.
            Dim sqlInsertCommand As String = _
            "INSERT INTO [CreditLines] " & _
               "([CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax)"


            ' This method owns the connection: it opens it here and the Using block disposes it,
            ' so the insert and the @@Identity read share one session that no other code uses.
            Using cnSqlConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnSqlConnection.Open()

                'Execute INSERT command
                Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, cnSqlConnection)
                    ' Fifteen-second limit per command; a timeout surfaces as a SqlException and
                    ' is wrapped by the catch below.
                    cmdTransact.CommandTimeout = 15

                    '------------------------
                    'Map parameter variables
                    '------------------------
                    cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                    cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                    cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = decRequestedQuantity
                    cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = decRequestedLineTotalExTax
                    ' A Nothing argument has to become DBNull.Value rather than Nothing, because a
                    ' SqlParameter whose Value is Nothing counts as not supplied and the command
                    ' fails instead of storing NULL. For example, decAcceptedQuantity = Nothing
                    ' sends NULL and 2.0D sends 2.0.
                    If decAcceptedQuantity.HasValue Then
                        cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = decAcceptedQuantity
                    Else
                        ' Same handling for the accepted total, so a line can be stored as
                        ' requested-only with both accepted columns NULL.
                        cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = DBNull.Value
                    End If
                    If decAcceptedLineTotalExTax.HasValue Then
                        cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = decAcceptedLineTotalExTax
                    Else
                        cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = DBNull.Value
                    End If

                    ' Errors such as a rejected CreditID or ProductID come back from this call as
                    ' a SqlException; the affected-row count it returns is discarded.
                    cmdTransact.ExecuteNonQuery()

                End Using

                'Get last "Auto Number" key generated for CreditLineID
                Using cmGetSequence As New SqlClient.SqlCommand("SELECT @@Identity", cnSqlConnection)
                    cmGetSequence.CommandTimeout = 15
                    ' @@Identity gives the last identity value produced on this connection, so it
                    ' runs on the same open connection right after the insert. It comes back as a
                    ' Decimal object, and Option Strict Off converts it to Int32 on assignment.
                    intLastCreditLineIdentity = cmGetSequence.ExecuteScalar()
                End Using

                ' Closes the connection explicitly before the Using ends; disposing would also
                ' close it.
                cnSqlConnection.Close()
            End Using

            ' Return sits inside the Try, so a value reaches the caller only if both commands
            ' succeeded.
            Return intLastCreditLineIdentity


        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not reported as a database error by the
            ' general handler below.
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.Insert: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Function


    ''' <summary>
    ''' Uses the same connection handling as the function above, but the caller chooses CreditLineID
    ''' and nothing is returned.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal intCreditLineID As Int32, ByVal intCreditID As Int32, ByVal intProductID As Int32, ByVal decRequestedQuantity As Decimal, ByVal decRequestedLineTotalExTax As Decimal, ByVal decAcceptedQuantity As Nullable(Of Decimal), ByVal decAcceptedLineTotalExTax As Nullable(Of Decimal))

        '-----------------------------------
        'Insert row with manually set Keys
        '-----------------------------------
        Try
            ' The batch turns IDENTITY_INSERT on just for this statement so an explicit
            ' CreditLineID is accepted, then turns it off again. SQL Server allows the setting on
            ' for only one table per session at a time, so this leaves none set.
            Dim sqlInsertCommand As String = _
            "SET IDENTITY_INSERT [CreditLines] ON; INSERT INTO [CreditLines] " & _
               "([CreditLineID], " & _
               "[CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditLineID, " & _
               "@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax); SET IDENTITY_INSERT [CreditLines] OFF"

            ' Uses its own connection, opened and disposed within this call, so the
            ' IDENTITY_INSERT setting in the batch cannot reach other work.
            Using cnSqlConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnSqlConnection.Open()

                'Execute INSERT command
                Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, cnSqlConnection)
                    cmdTransact.CommandTimeout = 15

                    '------------------------
                    'Map parameter variables
                    '------------------------
                    cmdTransact.Parameters.Add("@CreditLineID", SqlDbType.Int).Value = intCreditLineID
                    cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                    cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                    cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = decRequestedQuantity
                    cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = decRequestedLineTotalExTax
                    ' HasValue picks the decimal and otherwise DBNull.Value stores NULL. For
                    ' example, Insert(40, 5, 12, 3.5D, 70D, 3D, 60D) stores accepted quantity 3
                    ' and accepted total 60 under CreditLineID 40.
                    If decAcceptedQuantity.HasValue Then
                        cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = decAcceptedQuantity
                    Else
                        cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = DBNull.Value
                    End If
                    If decAcceptedLineTotalExTax.HasValue Then
                        cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = decAcceptedLineTotalExTax
                    Else
                        cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = DBNull.Value
                    End If

                    ' One call executes all three statements of the batch (ON, INSERT, OFF) on
                    ' this session.
                    cmdTransact.ExecuteNonQuery()
                End Using

                cnSqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.Insert: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Sub


    ''' <summary>
    ''' Sets the key fields on input datarow using SqlClient.SqlCommand.ExecuteScaler()
    ''' </summary>
    ''' <param name="drRow">datarow of type clsRalbetoDrCreditLines</param>
    ''' <remarks>datarow must be a valid datarow of type clsRalbetoDrCreditLines</remarks>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbCreditLines.clsRalbetoDrCreditLines)

        '---------------------------------------------
        'Insert row and Return Identity "Auto Number"
        '---------------------------------------------
        Try
            ' Row-driven counterpart of the auto-key Insert. Values come from drRow through the
            ' FieldName constants, and after the insert the generated key is stored back into the
            ' row's CreditLineID column instead of being returned.
            Dim sqlInsertCommand As String = _
            "INSERT INTO [CreditLines] " & _
               "([CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax)"

            ' Opened and disposed here, so the insert and the @@Identity read below share a
            ' session that is used by nothing else.
            Using cnSqlConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnSqlConnection.Open()

                'Execute INSERT command
                Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, cnSqlConnection)
                    cmdTransact.CommandTimeout = 15

                    '------------------------
                    'Map parameter variables
                    '------------------------
                    cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameCreditID)
                    cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameProductID)
                    cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameRequestedQuantity)
                    cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameRequestedLineTotalExTax)
                    ' Row values go straight into the parameters without a HasValue check, so
                    ' whatever the row returns for a column, including DBNull.Value, is sent as
                    ' is.
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameAcceptedQuantity)
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameAcceptedLineTotalExTax)

                    ' If this throws, the key read below is skipped and drRow keeps whatever
                    ' CreditLineID it had before.
                    cmdTransact.ExecuteNonQuery()
                End Using

                'Get last "Auto Number" key generated for CreditLineID
                Using cmGetSequence As New SqlClient.SqlCommand("SELECT @@Identity", cnSqlConnection)
                    cmGetSequence.CommandTimeout = 15
                    ' The scalar is written into the caller's row, so after the call the row
                    ' carries the CreditLineID assigned by the database.
                    drRow(clsRalbetoDbCreditLines.FieldNameCreditLineID) = cmGetSequence.ExecuteScalar
                End Using

                cnSqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.InsertAutoKeys: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Sub


    ''' <summary>
    ''' Does NOT set the key fields on input datarow using SqlClient.SqlCommand.ExecuteScaler()
    ''' </summary>
    ''' <param name="drRow">datarow of type clsRalbetoDrCreditLines</param>
    ''' <remarks>datarow must be a valid datarow of type clsRalbetoDrCreditLines</remarks>
    Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbCreditLines.clsRalbetoDrCreditLines)

        '----------------------------------------
        'Use Key values in the dataset to insert
        '----------------------------------------
        Try

            ' Sends the row's own CreditLineID along with the other columns and writes nothing
            ' back to the row, wrapping the insert in the same IDENTITY_INSERT ON/OFF batch as the
            ' manual-key Insert.
            Dim sqlInsertCommand As String = _
            "SET IDENTITY_INSERT [CreditLines] ON; INSERT INTO [CreditLines] " & _
               "([CreditLineID], " & _
               "[CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditLineID, " & _
               "@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax); SET IDENTITY_INSERT [CreditLines] OFF"

            Using cnSqlConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' A short-lived connection of its own, so the IDENTITY_INSERT setting in the batch
                ' does not outlive this call.
                cnSqlConnection.Open()

                'Execute INSERT command
                Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, cnSqlConnection)
                    cmdTransact.CommandTimeout = 15

                    '------------------------
                    'Map parameter variables
                    '------------------------
                    cmdTransact.Parameters.Add("@CreditLineID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameCreditLineID)
                    cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameCreditID)
                    cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameProductID)
                    cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameRequestedQuantity)
                    cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameRequestedLineTotalExTax)
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameAcceptedQuantity)
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameAcceptedLineTotalExTax)

                    ' Runs the ON, INSERT and OFF statements as one batch; drRow is not changed
                    ' afterwards.
                    cmdTransact.ExecuteNonQuery()
                End Using

                cnSqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.Insert: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Sub



    ''' <summary>
    ''' Auto-key insert on a connection the caller supplies. That connection must already be open,
    ''' and this method neither opens nor closes it, so the caller can run several inserts on one
    ''' session. Only the command objects are disposed here.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal intCreditID As Int32, ByVal intProductID As Int32, ByVal decRequestedQuantity As Decimal, ByVal decRequestedLineTotalExTax As Decimal, ByVal decAcceptedQuantity As Nullable(Of Decimal), ByVal decAcceptedLineTotalExTax As Nullable(Of Decimal)) As Int32

        '---------------------------------------------
        'Insert row and Return Identity "Auto Number"
        '---------------------------------------------
        Dim intLastCreditLineIdentity As Int32
        Try
            ' Same column list as the other auto-key inserts; CreditLineID is left for the
            ' database.
            Dim sqlInsertCommand As String = _
            "INSERT INTO [CreditLines] " & _
               "([CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax)"

            'Execute INSERT command
            Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, scConnection)
                cmdTransact.CommandTimeout = 15

                '------------------------
                'Map parameter variables
                '------------------------
                cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = decRequestedQuantity
                cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = decRequestedLineTotalExTax
                ' Same mapping of Nothing to DBNull.Value as in the self-connecting overload.
                If decAcceptedQuantity.HasValue Then
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = decAcceptedQuantity
                Else
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = DBNull.Value
                End If
                If decAcceptedLineTotalExTax.HasValue Then
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = decAcceptedLineTotalExTax
                Else
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = DBNull.Value
                End If

                ' No transaction is attached to the command. SqlClient rejects a command without
                ' its Transaction set on a connection that has a pending local transaction, so
                ' callers in that case need the transaction overloads further down.
                cmdTransact.ExecuteNonQuery()

            End Using

            'Get last "Auto Number" key generated for CreditLineID
            Using cmGetSequence As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                cmGetSequence.CommandTimeout = 15
                ' Read on the caller's connection right after the insert because @@Identity is
                ' tracked per session; Option Strict Off converts the Decimal result to Int32.
                intLastCreditLineIdentity = cmGetSequence.ExecuteScalar()
            End Using

            ' Reached only after both commands succeed; the caller's connection is still open.
            Return intLastCreditLineIdentity


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.Insert: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Function


    ''' <summary>
    ''' Manual-key insert on the caller's open connection. Unlike the self-connecting manual-key
    ''' overloads, this SQL does not set IDENTITY_INSERT, so whether an explicit CreditLineID is
    ''' accepted depends on the IDENTITY_INSERT setting the caller's session already holds for
    ''' CreditLines.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intCreditLineID As Int32, ByVal intCreditID As Int32, ByVal intProductID As Int32, ByVal decRequestedQuantity As Decimal, ByVal decRequestedLineTotalExTax As Decimal, ByVal decAcceptedQuantity As Nullable(Of Decimal), ByVal decAcceptedLineTotalExTax As Nullable(Of Decimal))

        '-----------------------------------
        'Insert row with manually set Keys
        '-----------------------------------
        Try
            Dim sqlInsertCommand As String = _
            "INSERT INTO [CreditLines] " & _
               "([CreditLineID], " & _
               "[CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditLineID, " & _
               "@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax)"

            'Execute INSERT command
            Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, scConnection)
                cmdTransact.CommandTimeout = 15

                '------------------------
                'Map parameter variables
                '------------------------
                cmdTransact.Parameters.Add("@CreditLineID", SqlDbType.Int).Value = intCreditLineID
                cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = decRequestedQuantity
                cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = decRequestedLineTotalExTax
                If decAcceptedQuantity.HasValue Then
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = decAcceptedQuantity
                Else
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = DBNull.Value
                End If
                If decAcceptedLineTotalExTax.HasValue Then
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = decAcceptedLineTotalExTax
                Else
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = DBNull.Value
                End If

                ' There is no Close here; the caller's connection stays open after the insert.
                cmdTransact.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.Insert: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Sub


    ''' <summary>
    ''' Sets the key fields on input datarow using SqlClient.SqlCommand.ExecuteScaler()
    ''' </summary>
    ''' <param name="drRow">datarow of type clsRalbetoDrCreditLines</param>
    ''' <remarks>datarow must be a valid datarow of type clsRalbetoDrCreditLines</remarks>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbCreditLines.clsRalbetoDrCreditLines)

        '---------------------------------------------
        'Insert row and Return Identity "Auto Number"
        '---------------------------------------------
        Try
            ' Row-driven auto-key insert on the caller's open connection; the generated key is
            ' written back into drRow, and the connection is left open.
            Dim sqlInsertCommand As String = _
            "INSERT INTO [CreditLines] " & _
               "([CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax)"

            'Execute INSERT command
            Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, scConnection)
                ' Only the commands are scoped by Using in this overload, so disposing them leaves
                ' the caller's connection alone.
                cmdTransact.CommandTimeout = 15

                '------------------------
                'Map parameter variables
                '------------------------
                cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameCreditID)
                cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameProductID)
                cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameRequestedQuantity)
                cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameRequestedLineTotalExTax)
                cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameAcceptedQuantity)
                cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameAcceptedLineTotalExTax)

                cmdTransact.ExecuteNonQuery()
            End Using

            'Get last "Auto Number" key generated for CreditLineID
            Using cmGetSequence As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                cmGetSequence.CommandTimeout = 15
                ' Writes the key into the caller's row; if the insert above failed, this line
                ' never runs and the row keeps its previous key.
                drRow(clsRalbetoDbCreditLines.FieldNameCreditLineID) = cmGetSequence.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.InsertAutoKeys: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Sub


    ''' <summary>
    ''' Does NOT set the key fields on input datarow using SqlClient.SqlCommand.ExecuteScaler()
    ''' </summary>
    ''' <param name="drRow">datarow of type clsRalbetoDrCreditLines</param>
    ''' <remarks>datarow must be a valid datarow of type clsRalbetoDrCreditLines</remarks>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbCreditLines.clsRalbetoDrCreditLines)

        '----------------------------------------
        'Use Key values in the dataset to insert
        '----------------------------------------
        Try

            ' Row-driven manual-key insert on the caller's connection. Like the argument-based
            ' manual-key overload above, it relies on the session's IDENTITY_INSERT state for
            ' CreditLines, and nothing is written back to the row.
            Dim sqlInsertCommand As String = _
            "INSERT INTO [CreditLines] " & _
               "([CreditLineID], " & _
               "[CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditLineID, " & _
               "@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax)"

            'Execute INSERT command
            Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, scConnection)
                cmdTransact.CommandTimeout = 15

                '------------------------
                'Map parameter variables
                '------------------------
                cmdTransact.Parameters.Add("@CreditLineID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameCreditLineID)
                ' The row's CreditLineID value is sent as given; the database does not choose it
                ' here.
                cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameCreditID)
                cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbCreditLines.FieldNameProductID)
                cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameRequestedQuantity)
                cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameRequestedLineTotalExTax)
                cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameAcceptedQuantity)
                cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCreditLines.FieldNameAcceptedLineTotalExTax)

                ' A single statement on the caller's session; as with the other caller-connection
                ' overloads, the connection is not closed afterwards.
                cmdTransact.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.Insert: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Sub


    ''' <summary>
    ''' Auto-key insert enlisted in the caller's transaction. Both commands receive stTransaction
    ''' because SqlClient rejects a command on a connection with a pending local transaction unless
    ''' the command's Transaction is set. Commit or rollback is left to the caller, and a rollback
    ''' also removes this row even though its key was already returned.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditID As Int32, ByVal intProductID As Int32, ByVal decRequestedQuantity As Decimal, ByVal decRequestedLineTotalExTax As Decimal, ByVal decAcceptedQuantity As Nullable(Of Decimal), ByVal decAcceptedLineTotalExTax As Nullable(Of Decimal)) As Int32

        '---------------------------------------------
        'Insert row and Return Identity "Auto Number"
        '---------------------------------------------
        Dim intLastCreditLineIdentity As Int32
        Try
            ' Same auto-key column list; the transaction changes only how the commands are bound.
            Dim sqlInsertCommand As String = _
            "INSERT INTO [CreditLines] " & _
               "([CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax)"

            'Execute INSERT command
            Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, scConnection, stTransaction)
                cmdTransact.CommandTimeout = 15

                '------------------------
                'Map parameter variables
                '------------------------
                cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = decRequestedQuantity
                cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = decRequestedLineTotalExTax
                If decAcceptedQuantity.HasValue Then
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = decAcceptedQuantity
                Else
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = DBNull.Value
                End If
                If decAcceptedLineTotalExTax.HasValue Then
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = decAcceptedLineTotalExTax
                Else
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = DBNull.Value
                End If

                ' Runs inside stTransaction, so the new row stays uncommitted until the caller
                ' commits.
                cmdTransact.ExecuteNonQuery()

            End Using

            'Get last "Auto Number" key generated for CreditLineID
            Using cmGetSequence As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmGetSequence.CommandTimeout = 15
                ' The identity read must carry the same transaction as the insert for the same
                ' SqlClient reason, and it runs in that transaction's session.
                intLastCreditLineIdentity = cmGetSequence.ExecuteScalar()
            End Using

            ' Returning does not commit; the key is durable only once the caller commits
            ' stTransaction.
            Return intLastCreditLineIdentity


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.Insert: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Function


    ''' <summary>
    ''' Manual-key insert inside the caller's transaction. As with the other caller-connection
    ''' overloads, IDENTITY_INSERT is not touched here, and both commit and rollback belong to the
    ''' caller.
    ''' </summary>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditLineID As Int32, ByVal intCreditID As Int32, ByVal intProductID As Int32, ByVal decRequestedQuantity As Decimal, ByVal decRequestedLineTotalExTax As Decimal, ByVal decAcceptedQuantity As Nullable(Of Decimal), ByVal decAcceptedLineTotalExTax As Nullable(Of Decimal))

        '-----------------------------------
        'Insert row with manually set Keys
        '-----------------------------------
        Try
            ' Same explicit-key column list as the manual-key batches above, but without the SET
            ' IDENTITY_INSERT statements around it.
            Dim sqlInsertCommand As String = _
            "INSERT INTO [CreditLines] " & _
               "([CreditLineID], " & _
               "[CreditID], " & _
               "[ProductID], " & _
               "[RequestedQuantity], " & _
               "[RequestedLineTotalExTax], " & _
               "[AcceptedQuantity], " & _
               "[AcceptedLineTotalExTax]) " & _
            "VALUES " & _
               "(@CreditLineID, " & _
               "@CreditID, " & _
               "@ProductID, " & _
               "@RequestedQuantity, " & _
               "@RequestedLineTotalExTax, " & _
               "@AcceptedQuantity, " & _
               "@AcceptedLineTotalExTax)"

            'Execute INSERT command
            Using cmdTransact As New SqlClient.SqlCommand(sqlInsertCommand, scConnection, stTransaction)
                cmdTransact.CommandTimeout = 15

                '------------------------
                'Map parameter variables
                '------------------------
                cmdTransact.Parameters.Add("@CreditLineID", SqlDbType.Int).Value = intCreditLineID
                cmdTransact.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
                cmdTransact.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                cmdTransact.Parameters.Add("@RequestedQuantity", SqlDbType.Decimal).Value = decRequestedQuantity
                cmdTransact.Parameters.Add("@RequestedLineTotalExTax", SqlDbType.Decimal).Value = decRequestedLineTotalExTax
                If decAcceptedQuantity.HasValue Then
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = decAcceptedQuantity
                Else
                    cmdTransact.Parameters.Add("@AcceptedQuantity", SqlDbType.Decimal).Value = DBNull.Value
                End If
                If decAcceptedLineTotalExTax.HasValue Then
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = decAcceptedLineTotalExTax
                Else
                    cmdTransact.Parameters.Add("@AcceptedLineTotalExTax", SqlDbType.Decimal).Value = DBNull.Value
                End If

                ' On failure this method does not roll back stTransaction; the caller handles that
                ' after catching the wrapped ApplicationException.
                cmdTransact.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'Add row-specific database error information
            Throw New ApplicationException("clsRalbetoDbCreditLines.Insert: Error inserting record to table " & Chr(34) & "CreditLines" & Chr(34) & ": " & ex.Message(), ex)
        End Try

    End Sub


#End Region


End Class
