' Writes rows of the DeliveryItems table in SQL Server through parameterized INSERT and UPDATE
' statements built from fixed column lists. Inserts come in three shapes: one opens its own
' connection from Connection.PcsConnectionString, one runs on a caller's connection, and one also
' enlists a caller's transaction. Each shape exists as a typed-argument Insert and as an
' InsertManualKeys that reads the same eight columns from a clsDrDeliveryItems row by the name
' constants. Update exists only in the self-connecting shape, keyed on fldDeliveryID plus ID.
' Failures are rethrown as an ApplicationException carrying the original as InnerException, except
' ThreadAbortException, which passes through unchanged.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDeliveryItems

#Region " Public Constants "

    Public Const FieldNamefldDeliveryID As String = "fldDeliveryID"
    ''' <summary>
    ''' The SqlDbType constants line up with the .NET types of the typed overloads: BigInt with
    ''' Long, Int with Integer, Money with Decimal and VarChar with String.
    ''' </summary>
    Public Const FieldTypefldDeliveryID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' ID is the second half of the row key used by Update, alongside fldDeliveryID. It is a 32-bit
    ''' Int, while the other identifiers here are 64-bit BigInt mapped from Long.
    ''' </summary>
    Public Const FieldNameID As String = "ID"
    Public Const FieldTypeID As SqlDbType = SqlDbType.Int

    Public Const FieldNamefldKillNumber As String = "fldKillNumber"
    Public Const FieldTypefldKillNumber As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldTransactionID As String = "fldTransactionID"
    Public Const FieldTypefldTransactionID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldProductDeliveryQty As String = "fldProductDeliveryQty"
    ''' <summary>
    ''' Quantity, weight and price all use Money, which holds at most four decimal places, so a
    ''' weight such as 2.12345 cannot be stored exactly.
    ''' </summary>
    Public Const FieldTypefldProductDeliveryQty As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldDeliveryWeight As String = "fldDeliveryWeight"
    Public Const FieldTypefldDeliveryWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldSide As String = "fldSide"
    ''' <summary>
    ''' fldSide is the only text column. Its parameters are VarChar with no declared size, so the
    ''' provider sizes each one from the string passed.
    ''' </summary>
    Public Const FieldTypefldSide As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldDeliveryPrice As String = "fldDeliveryPrice"
    Public Const FieldTypefldDeliveryPrice As SqlDbType = SqlDbType.Money

#End Region


    ''' <summary>
    ''' Inserts one row on a connection of its own, which it opens, uses and closes, so the row
    ''' commits by itself and cannot join a caller's transaction. The two key arguments are required
    ''' value types; each of the other six may be Nothing. Nothing is turned into DBNull.Value
    ''' explicitly, since a parameter whose Value is Nothing counts as not supplied rather than as
    ''' NULL.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldDeliveryID As Long, ByVal intID As Integer, ByVal lngfldKillNumber As Nullable(Of Long), ByVal lngfldTransactionID As Nullable(Of Long), ByVal decfldProductDeliveryQty As Nullable(Of Decimal), ByVal decfldDeliveryWeight As Nullable(Of Decimal), ByVal strfldSide As String, ByVal decfldDeliveryPrice As Nullable(Of Decimal))

        ' Any failure below, from opening the connection to running the statement, lands in the
        ' Catch blocks at the end.
        Try

            ' The column list and the VALUES list are in the same order, and every column gets a
            ' placeholder, so all eight columns are written. Adding a column means adding it to
            ' both lists and adding a matching parameter.
            Dim strSQL As String = _
                "INSERT INTO [DeliveryItems] (" & _
                    "[fldDeliveryID], " & _
                    "[ID], " & _
                    "[fldKillNumber], " & _
                    "[fldTransactionID], " & _
                    "[fldProductDeliveryQty], " & _
                    "[fldDeliveryWeight], " & _
                    "[fldSide], " & _
                    "[fldDeliveryPrice]" & _
                ") VALUES (" & _
                    "@fldDeliveryID, " & _
                    "@ID, " & _
                    "@fldKillNumber, " & _
                    "@fldTransactionID, " & _
                    "@fldProductDeliveryQty, " & _
                    "@fldDeliveryWeight, " & _
                    "@fldSide, " & _
                    "@fldDeliveryPrice" & _
                ")"

            ' The Using blocks dispose the command and connection even when ExecuteNonQuery
            ' throws, so no connection is left open after an error.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The statement is abandoned with an error after 30 seconds, and that error
                    ' then surfaces wrapped as an ApplicationException.
                    scCommand.CommandTimeout = 30

            ' The keys go in unconditionally; a Long with value 42 is sent as BigInt 42.
            scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
            scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
            ' For each nullable argument, HasValue False sends DBNull.Value. Otherwise the boxed
            ' Nullable yields its underlying number, so lngfldKillNumber = 7 is sent as BigInt 7,
            ' and an empty Nullable is sent as NULL.
            If (lngfldKillNumber.HasValue = False) Then
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
            End If
            If (lngfldTransactionID.HasValue = False) Then
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
            End If
            If (decfldProductDeliveryQty.HasValue = False) Then
                scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = decfldProductDeliveryQty
            End If
            If (decfldDeliveryWeight.HasValue = False) Then
                scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = decfldDeliveryWeight
            End If
            ' Only Nothing becomes NULL here; any other string, an empty one included, is sent as
            ' given.
            If (strfldSide Is Nothing) Then
                scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = strfldSide
            End If
            If (decfldDeliveryPrice.HasValue = False) Then
                scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = decfldDeliveryPrice
            End If

                    ' The affected-row count is discarded. On success the one VALUES row is
                    ' inserted; if the server rejects it, the SqlException goes to the Catch
                    ' below.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Rethrowing with plain Throw keeps a thread abort as it is instead of wrapping it,
            ' and keeps its stack trace.
            Throw

        Catch ex As Exception

            ' Any other error becomes an ApplicationException whose message adds the method and
            ' table to the original text and whose InnerException is the original. Callers that
            ' need the SqlException details must read InnerException.
            Throw New ApplicationException("clsDbDeliveryItems.Insert: Error inserting record to table ""DeliveryItems"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the eight columns from a clsDrDeliveryItems row, reading each by its name constant,
    ''' on a connection opened and closed here. Unlike the typed Insert, it does no
    ''' Nothing-to-DBNull step: each indexed value is passed straight to its parameter, so whatever
    ''' the row returns for a column is what the server receives.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow as clsDbDeliveryItems.clsDrDeliveryItems)

        Try

            Dim strSQL As String = _
                "INSERT INTO [DeliveryItems] (" & _
                    "[fldDeliveryID], " & _
                    "[ID], " & _
                    "[fldKillNumber], " & _
                    "[fldTransactionID], " & _
                    "[fldProductDeliveryQty], " & _
                    "[fldDeliveryWeight], " & _
                    "[fldSide], " & _
                    "[fldDeliveryPrice]" & _
                ") VALUES (" & _
                    "@fldDeliveryID, " & _
                    "@ID, " & _
                    "@fldKillNumber, " & _
                    "@fldTransactionID, " & _
                    "@fldProductDeliveryQty, " & _
                    "@fldDeliveryWeight, " & _
                    "@fldSide, " & _
                    "@fldDeliveryPrice" & _
                ")"

            ' This overload owns its connection just as the typed Insert does, so the row commits
            ' at once and a later failure elsewhere cannot undo it.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

            ' Values are read in the same order as the column list. A value that cannot be
            ' converted to the declared SqlDbType fails at ExecuteNonQuery and is wrapped by the
            ' Catch below.
            scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
            scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
            scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
            scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
            scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = drRow(FieldNamefldProductDeliveryQty)
            scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = drRow(FieldNamefldDeliveryWeight)
            scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = drRow(FieldNamefldSide)
            scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = drRow(FieldNamefldDeliveryPrice)
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Insert: Error inserting record to table ""DeliveryItems"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Runs the same insert as the self-connecting overload, but on the caller's connection, which
    ''' must already be open because this method neither opens nor closes it. If that connection has
    ''' a pending local transaction, SqlClient rejects a command that lacks the transaction, so
    ''' callers inside a transaction must use the overload that takes stTransaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection as SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long, ByVal intID As Integer, ByVal lngfldKillNumber As Nullable(Of Long), ByVal lngfldTransactionID As Nullable(Of Long), ByVal decfldProductDeliveryQty As Nullable(Of Decimal), ByVal decfldDeliveryWeight As Nullable(Of Decimal), ByVal strfldSide As String, ByVal decfldDeliveryPrice As Nullable(Of Decimal))

        Try

            Dim strSQL As String = _
                "INSERT INTO [DeliveryItems] (" & _
                    "[fldDeliveryID], " & _
                    "[ID], " & _
                    "[fldKillNumber], " & _
                    "[fldTransactionID], " & _
                    "[fldProductDeliveryQty], " & _
                    "[fldDeliveryWeight], " & _
                    "[fldSide], " & _
                    "[fldDeliveryPrice]" & _
                ") VALUES (" & _
                    "@fldDeliveryID, " & _
                    "@ID, " & _
                    "@fldKillNumber, " & _
                    "@fldTransactionID, " & _
                    "@fldProductDeliveryQty, " & _
                    "@fldDeliveryWeight, " & _
                    "@fldSide, " & _
                    "@fldDeliveryPrice" & _
                ")"

                ' Only the command is disposed here; the connection belongs to the caller and
                ' stays open after this method returns or throws.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
            scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
            If (lngfldKillNumber.HasValue = False) Then
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
            End If
            If (lngfldTransactionID.HasValue = False) Then
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
            End If
            If (decfldProductDeliveryQty.HasValue = False) Then
                scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = decfldProductDeliveryQty
            End If
            If (decfldDeliveryWeight.HasValue = False) Then
                scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = decfldDeliveryWeight
            End If
            If (strfldSide Is Nothing) Then
                scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = strfldSide
            End If
            If (decfldDeliveryPrice.HasValue = False) Then
                scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = decfldDeliveryPrice
            End If

                    ' If the caller's connection is not open, the failure surfaces here as an
                    ' exception that the Catch below wraps.
                    scCommand.ExecuteNonQuery()

                End Using


        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Insert: Error inserting record to table ""DeliveryItems"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert on the caller's already-open connection. The open-connection and
    ''' pending-transaction rules of the connection-taking Insert apply, together with the
    ''' unconverted pass-through of row values used by the other InsertManualKeys.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection as SqlClient.SqlConnection, ByVal drRow as clsDbDeliveryItems.clsDrDeliveryItems)

        Try

            Dim strSQL As String = _
                "INSERT INTO [DeliveryItems] (" & _
                    "[fldDeliveryID], " & _
                    "[ID], " & _
                    "[fldKillNumber], " & _
                    "[fldTransactionID], " & _
                    "[fldProductDeliveryQty], " & _
                    "[fldDeliveryWeight], " & _
                    "[fldSide], " & _
                    "[fldDeliveryPrice]" & _
                ") VALUES (" & _
                    "@fldDeliveryID, " & _
                    "@ID, " & _
                    "@fldKillNumber, " & _
                    "@fldTransactionID, " & _
                    "@fldProductDeliveryQty, " & _
                    "@fldDeliveryWeight, " & _
                    "@fldSide, " & _
                    "@fldDeliveryPrice" & _
                ")"

                ' The connection is left open when the command is disposed, so several calls can
                ' share one open connection.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
            scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
            scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
            scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
            scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = drRow(FieldNamefldProductDeliveryQty)
            scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = drRow(FieldNamefldDeliveryWeight)
            scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = drRow(FieldNamefldSide)
            scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = drRow(FieldNamefldDeliveryPrice)
                    scCommand.ExecuteNonQuery()

                End Using


        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Insert: Error inserting record to table ""DeliveryItems"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts on the caller's open connection inside stTransaction, so the row becomes permanent
    ''' only when the caller commits and disappears on rollback. The Catch blocks here do not roll
    ''' back; deciding whether to commit or roll back after an ApplicationException stays with the
    ''' caller.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection as SqlClient.SqlConnection, ByVal stTransaction as SqlClient.SqlTransaction, ByVal lngfldDeliveryID As Long, ByVal intID As Integer, ByVal lngfldKillNumber As Nullable(Of Long), ByVal lngfldTransactionID As Nullable(Of Long), ByVal decfldProductDeliveryQty As Nullable(Of Decimal), ByVal decfldDeliveryWeight As Nullable(Of Decimal), ByVal strfldSide As String, ByVal decfldDeliveryPrice As Nullable(Of Decimal))

        Try

            Dim strSQL As String = _
                "INSERT INTO [DeliveryItems] (" & _
                    "[fldDeliveryID], " & _
                    "[ID], " & _
                    "[fldKillNumber], " & _
                    "[fldTransactionID], " & _
                    "[fldProductDeliveryQty], " & _
                    "[fldDeliveryWeight], " & _
                    "[fldSide], " & _
                    "[fldDeliveryPrice]" & _
                ") VALUES (" & _
                    "@fldDeliveryID, " & _
                    "@ID, " & _
                    "@fldKillNumber, " & _
                    "@fldTransactionID, " & _
                    "@fldProductDeliveryQty, " & _
                    "@fldDeliveryWeight, " & _
                    "@fldSide, " & _
                    "@fldDeliveryPrice" & _
                ")"

                ' Passing stTransaction to the command enlists it. The transaction must belong to
                ' scConnection, or SqlClient raises an error when the command runs.
                Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
            scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
            If (lngfldKillNumber.HasValue = False) Then
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
            End If
            If (lngfldTransactionID.HasValue = False) Then
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
            End If
            If (decfldProductDeliveryQty.HasValue = False) Then
                scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = decfldProductDeliveryQty
            End If
            If (decfldDeliveryWeight.HasValue = False) Then
                scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = decfldDeliveryWeight
            End If
            If (strfldSide Is Nothing) Then
                scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = strfldSide
            End If
            If (decfldDeliveryPrice.HasValue = False) Then
                scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = decfldDeliveryPrice
            End If

                    ' After a successful call the row exists within the caller's transaction but
                    ' is not yet committed.
                    scCommand.ExecuteNonQuery()

                End Using


        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Insert: Error inserting record to table ""DeliveryItems"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction. It combines the unconverted row
    ''' pass-through of InsertManualKeys with the enlistment and commit rules of the transaction
    ''' overload of Insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection as SqlClient.SqlConnection, ByVal stTransaction as SqlClient.SqlTransaction, ByVal drRow as clsDbDeliveryItems.clsDrDeliveryItems)

        Try

            Dim strSQL As String = _
                "INSERT INTO [DeliveryItems] (" & _
                    "[fldDeliveryID], " & _
                    "[ID], " & _
                    "[fldKillNumber], " & _
                    "[fldTransactionID], " & _
                    "[fldProductDeliveryQty], " & _
                    "[fldDeliveryWeight], " & _
                    "[fldSide], " & _
                    "[fldDeliveryPrice]" & _
                ") VALUES (" & _
                    "@fldDeliveryID, " & _
                    "@ID, " & _
                    "@fldKillNumber, " & _
                    "@fldTransactionID, " & _
                    "@fldProductDeliveryQty, " & _
                    "@fldDeliveryWeight, " & _
                    "@fldSide, " & _
                    "@fldDeliveryPrice" & _
                ")"

                Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 30

            ' As in the other row-based methods, drRow values go in unchanged with no conversion
            ' here, so whatever the row returns for a column is what the server receives.
            scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
            scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
            scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
            scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
            scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = drRow(FieldNamefldProductDeliveryQty)
            scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = drRow(FieldNamefldDeliveryWeight)
            scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = drRow(FieldNamefldSide)
            scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = drRow(FieldNamefldDeliveryPrice)
                    scCommand.ExecuteNonQuery()

                End Using


        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Insert: Error inserting record to table ""DeliveryItems"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Overwrites the six non-key columns of the row whose fldDeliveryID and ID match the
    ''' arguments, on a connection opened and closed here. The key columns appear only in WHERE, so
    ''' this cannot change a row's key. Every non-key column is written, so passing Nothing for one
    ''' sets it to NULL rather than leaving it unchanged.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldDeliveryID As Long, ByVal intID As Integer, ByVal lngfldKillNumber As Nullable(Of Long), ByVal lngfldTransactionID As Nullable(Of Long), ByVal decfldProductDeliveryQty As Nullable(Of Decimal), ByVal decfldDeliveryWeight As Nullable(Of Decimal), ByVal strfldSide As String, ByVal decfldDeliveryPrice As Nullable(Of Decimal))

        Try

            ' Because WHERE matches both keys, only rows with that exact pair change; with
            ' fldDeliveryID 10 and ID 3, a row with fldDeliveryID 10 and ID 4 is untouched.
            Dim strSQL As String = _
                "UPDATE [DeliveryItems] SET " & _
                    "[fldKillNumber] = @fldKillNumber, " & _
                    "[fldTransactionID] = @fldTransactionID, " & _
                    "[fldProductDeliveryQty] = @fldProductDeliveryQty, " & _
                    "[fldDeliveryWeight] = @fldDeliveryWeight, " & _
                    "[fldSide] = @fldSide, " & _
                    "[fldDeliveryPrice] = @fldDeliveryPrice" & _
                " WHERE " & _
                    "[fldDeliveryID] = @fldDeliveryID AND " & _
                    "[ID] = @ID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
            scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
            If (lngfldKillNumber.HasValue = False) Then
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
            End If
            If (lngfldTransactionID.HasValue = False) Then
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
            End If
            If (decfldProductDeliveryQty.HasValue = False) Then
                scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = decfldProductDeliveryQty
            End If
            If (decfldDeliveryWeight.HasValue = False) Then
                scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = decfldDeliveryWeight
            End If
            If (strfldSide Is Nothing) Then
                scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = strfldSide
            End If
            If (decfldDeliveryPrice.HasValue = False) Then
                scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = decfldDeliveryPrice
            End If

                    ' The affected-row count is not checked. If no row matches the key pair, the
                    ' call completes without error and changes nothing.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Wrapping works as in the insert methods, with Update named in the message.
            Throw New ApplicationException("clsDbDeliveryItems.Update: Error updating record in table ""DeliveryItems"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on a connection of its own. The keys are read from the row's fldDeliveryID
    ''' and ID columns to select the target, and the other six columns are overwritten with the
    ''' row's values as they stand, without any Nothing-to-DBNull step.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow as clsDbDeliveryItems.clsDrDeliveryItems)

        Try

            Dim strSQL As String = _
                "UPDATE [DeliveryItems] SET " & _
                    "[fldKillNumber] = @fldKillNumber, " & _
                    "[fldTransactionID] = @fldTransactionID, " & _
                    "[fldProductDeliveryQty] = @fldProductDeliveryQty, " & _
                    "[fldDeliveryWeight] = @fldDeliveryWeight, " & _
                    "[fldSide] = @fldSide, " & _
                    "[fldDeliveryPrice] = @fldDeliveryPrice" & _
                " WHERE " & _
                    "[fldDeliveryID] = @fldDeliveryID AND " & _
                    "[ID] = @ID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

            ' Parameters are added for all eight columns, but the two key values feed only the
            ' WHERE clause. Changing them in the row points the update at a different record
            ' instead of renaming the current one.
            scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
            scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
            scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
            scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
            scCommand.Parameters.Add("@fldProductDeliveryQty", SqlDbType.Money).Value = drRow(FieldNamefldProductDeliveryQty)
            scCommand.Parameters.Add("@fldDeliveryWeight", SqlDbType.Money).Value = drRow(FieldNamefldDeliveryWeight)
            scCommand.Parameters.Add("@fldSide", SqlDbType.VarChar).Value = drRow(FieldNamefldSide)
            scCommand.Parameters.Add("@fldDeliveryPrice", SqlDbType.Money).Value = drRow(FieldNamefldDeliveryPrice)
                    ' As with the typed Update, a key pair with no match updates zero rows and
                    ' raises nothing.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Update: Error updating record in table ""DeliveryItems"": " & ex.Message, ex)

        End Try

    End Sub


End Class
