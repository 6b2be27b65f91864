' Writes one row to the DeliveryEvent table through parameterized INSERT commands, in five
' variants that differ in where the values come from (separate arguments or a row object), whether
' the caller supplies the key or the database generates it, and whether the command joins a
' caller's transaction. The auto-key variants run a second command, SELECT @@Identity, on the same
' connection straight after the insert to learn the new key, then either return it or store it in
' the row. Opening, closing and committing stay with the caller. Every variant uses a 15-second
' command timeout and rewraps any failure except a thread abort as an ApplicationException,
' keeping the original as the inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent

    ''' <summary>
    ''' Inserts with a caller-chosen DeliveryEventID and no transaction. The connection must already
    ''' be open, and it must not have a pending local transaction, because SqlClient refuses to run
    ''' a command without its Transaction set on such a connection. Omitted optional arguments
    ''' become NULL columns.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                        ByVal intDeliveryEventID As Integer, _
                        ByVal intDeliveryID As Integer, _
                        ByVal intOrderID As Integer, _
                        ByVal strDeliveryAcceptPerson As String, _
                        ByVal abytDeliveryAcceptSignature() As Byte, _
                        ByVal strPaymentType As String, _
                        ByVal decPaymentAmount As Decimal, _
                        ByVal dtDeliveryAcceptTimestamp As Date, _
                        ByVal intDeliverEmployeeID As Integer, _
                        ByVal intDeliveredCartonCount As Integer, _
                        ByVal intDeliveredHookCount As Integer, _
             Optional ByVal intHooksUsed As Nullable(Of Integer) = Nothing, _
             Optional ByVal intHooksReturned As Nullable(Of Integer) = Nothing, _
             Optional ByVal decGpsLongitude As Nullable(Of Decimal) = Nothing, _
             Optional ByVal decGpsLatitude As Nullable(Of Decimal) = Nothing, _
             Optional ByVal intDeviceID As Nullable(Of Integer) = Nothing _
        )
        Try

            ' Each column in the list pairs by position with the placeholder of the same name in
            ' VALUES. Adding or removing a column means changing both lists and the matching
            ' Parameters.Add call below.
            Const strSql As String = "INSERT INTO [DeliveryEvent] ([DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID]) VALUES (@DeliveryEventID, @DeliveryID, @OrderID, @DeliveryAcceptPerson, @DeliveryAcceptSignature, @PaymentType, @PaymentAmount, @DeliveryAcceptTimestamp, @DeliverEmployeeID, @DeliveredCartonCount, @DeliveredHookCount, @HooksUsed, @HooksReturned, @GpsLongitude, @GpsLatitude, @DeviceID)"
            ' Using disposes only the command. The caller's connection is left open, so several
            ' inserts can share one connection.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Fifteen seconds, half the SqlClient default of 30. A slow insert on a busy table
                ' fails with a timeout rather than waiting longer.
                scCommand.CommandTimeout = 15
                ' SqlClient binds parameters by name, so the Add order need not follow the column
                ' order. The name and SqlDbType must match the placeholder, though.
                scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
                scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                ' Required values are assigned as given, and none is turned into DBNull here. Only
                ' the optional arguments further down get that mapping.
                scCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = strDeliveryAcceptPerson
                scCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = abytDeliveryAcceptSignature
                scCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = strPaymentType
                scCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = decPaymentAmount
                scCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = dtDeliveryAcceptTimestamp
                scCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = intDeliverEmployeeID
                scCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = intDeliveredCartonCount
                scCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = intDeliveredHookCount
                ' A Nullable with no value boxes to Nothing. SqlClient treats a parameter whose
                ' Value is Nothing as not supplied and fails the command, so NULL has to be sent
                ' explicitly as DBNull.Value. For example, omitting intHooksUsed stores NULL,
                ' while passing 3 stores 3.
                If Not intHooksUsed.HasValue Then
                    scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' Boxing a Nullable that has a value yields the plain Integer, so the
                    ' parameter receives an ordinary number.
                    scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = intHooksUsed
                End If
                If Not intHooksReturned.HasValue Then
                    scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = intHooksReturned
                End If
                If Not decGpsLongitude.HasValue Then
                    scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = decGpsLongitude
                End If
                If Not decGpsLatitude.HasValue Then
                    scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = decGpsLatitude
                End If
                If Not intDeviceID.HasValue Then
                    scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
                End If
                ' The affected-row count is ignored. Success means only that no exception was
                ' raised.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Rethrown unchanged so an aborting thread is not reported as a database error. The
            ' runtime would re-raise the abort at the end of the handler anyway.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a constraint violation, a closed connection or a
            ' 15-second timeout, becomes an ApplicationException. Its message is this prefix
            ' followed by the original text, and the original stays reachable through
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Insert: Error inserting record to table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the values held in a row object and lets the database generate DeliveryEventID,
    ''' which is then written back into the same row. It has no transaction argument, so the same
    ''' connection precondition as the first Insert applies.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrDeliveryEvent)
        Dim strSql As String
        Try
            ' DeliveryEventID is left out of both lists so the database assigns it. Any key
            ' already present in the row is ignored by the insert and then overwritten below.
            strSql = "INSERT INTO [DeliveryEvent] ([DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID]) VALUES (@DeliveryID, @OrderID, @DeliveryAcceptPerson, @DeliveryAcceptSignature, @PaymentType, @PaymentAmount, @DeliveryAcceptTimestamp, @DeliverEmployeeID, @DeliveredCartonCount, @DeliveredHookCount, @HooksUsed, @HooksReturned, @GpsLongitude, @GpsLatitude, @DeviceID)"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' Whatever the row returns for each field name goes into the parameter without
                ' conversion or null mapping. Any NULL handling therefore depends entirely on what
                ' the row holds.
                scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                scCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryAcceptPerson)
                scCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = drRow(FieldNameDeliveryAcceptSignature)
                scCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = drRow(FieldNamePaymentType)
                scCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = drRow(FieldNamePaymentAmount)
                scCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryAcceptTimestamp)
                scCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = drRow(FieldNameDeliverEmployeeID)
                scCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = drRow(FieldNameDeliveredCartonCount)
                scCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = drRow(FieldNameDeliveredHookCount)
                scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = drRow(FieldNameHooksUsed)
                scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = drRow(FieldNameHooksReturned)
                scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = drRow(FieldNameGpsLongitude)
                scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = drRow(FieldNameGpsLatitude)
                scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
                scCommand.ExecuteNonQuery()
            End Using
            ' @@Identity returns the last identity value generated in this connection's session.
            ' It must run on the same connection and immediately after the insert, with no other
            ' insert in between, or it reports some other key.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 15
                ' The scalar is stored as returned, without conversion, so the row's own setter
                ' decides how the identity value is converted. The caller can read the new key
                ' from the row after this call.
                drRow(FieldNameDeliveryEventID) = scCommand.ExecuteScalar()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.InsertAutoKeys: Error inserting record to table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row's values including its DeliveryEventID, so the caller must fill in the key
    ''' beforehand. Nothing is read back, and no transaction is involved.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrDeliveryEvent)
        Dim strSql As String
        Try
            strSql = "INSERT INTO [DeliveryEvent] ([DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID]) VALUES (@DeliveryEventID, @DeliveryID, @OrderID, @DeliveryAcceptPerson, @DeliveryAcceptSignature, @PaymentType, @PaymentAmount, @DeliveryAcceptTimestamp, @DeliverEmployeeID, @DeliveredCartonCount, @DeliveredHookCount, @HooksUsed, @HooksReturned, @GpsLongitude, @GpsLatitude, @DeviceID)"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' Unlike InsertAutoKeys, the key comes from the row. If DeliveryEventID is an
                ' identity column, SQL Server accepts an explicit value only while IDENTITY_INSERT
                ' is on for the table in this session.
                scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
                scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                scCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryAcceptPerson)
                scCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = drRow(FieldNameDeliveryAcceptSignature)
                scCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = drRow(FieldNamePaymentType)
                scCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = drRow(FieldNamePaymentAmount)
                scCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryAcceptTimestamp)
                scCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = drRow(FieldNameDeliverEmployeeID)
                scCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = drRow(FieldNameDeliveredCartonCount)
                scCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = drRow(FieldNameDeliveredHookCount)
                scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = drRow(FieldNameHooksUsed)
                scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = drRow(FieldNameHooksReturned)
                scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = drRow(FieldNameGpsLongitude)
                scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = drRow(FieldNameGpsLatitude)
                scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Insert: Error inserting record to table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts within the caller's transaction, lets the database generate the key, and returns it.
    ''' Nothing is committed or rolled back here, so the row becomes permanent only when the caller
    ''' commits stTransaction.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                         ByVal intDeliveryID As Integer, _
                         ByVal intOrderID As Integer, _
                         ByVal strDeliveryAcceptPerson As String, _
                         ByVal abytDeliveryAcceptSignature() As Byte, _
                         ByVal strPaymentType As String, _
                         ByVal decPaymentAmount As Decimal, _
                         ByVal dtDeliveryAcceptTimestamp As Date, _
                         ByVal intDeliverEmployeeID As Integer, _
                         ByVal intDeliveredCartonCount As Integer, _
                         ByVal intDeliveredHookCount As Integer, _
             Optional ByVal intHooksUsed As Nullable(Of Integer) = Nothing, _
             Optional ByVal intHooksReturned As Nullable(Of Integer) = Nothing, _
             Optional ByVal decGpsLongitude As Nullable(Of Decimal) = Nothing, _
             Optional ByVal decGpsLatitude As Nullable(Of Decimal) = Nothing, _
             Optional ByVal intDeviceID As Nullable(Of Integer) = Nothing _
        ) As Integer
        Try
            Const strSql As String = "INSERT INTO [DeliveryEvent] ([DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID]) VALUES (@DeliveryID, @OrderID, @DeliveryAcceptPerson, @DeliveryAcceptSignature, @PaymentType, @PaymentAmount, @DeliveryAcceptTimestamp, @DeliverEmployeeID, @DeliveredCartonCount, @DeliveredHookCount, @HooksUsed, @HooksReturned, @GpsLongitude, @GpsLatitude, @DeviceID)"
            ' The transaction passed here must belong to scConnection. It has to be attached to
            ' both commands, because a connection with a pending transaction rejects any command
            ' without one.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                scCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = strDeliveryAcceptPerson
                scCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = abytDeliveryAcceptSignature
                scCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = strPaymentType
                scCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = decPaymentAmount
                scCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = dtDeliveryAcceptTimestamp
                scCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = intDeliverEmployeeID
                scCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = intDeliveredCartonCount
                scCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = intDeliveredHookCount
                ' Same mapping as in the non-transactional overload: an absent optional value is
                ' sent as DBNull.Value, so the command is never left with a parameter that is not
                ' supplied.
                If Not intHooksUsed.HasValue Then
                    scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = intHooksUsed
                End If
                If Not intHooksReturned.HasValue Then
                    scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = intHooksReturned
                End If
                If Not decGpsLongitude.HasValue Then
                    scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = decGpsLongitude
                End If
                If Not decGpsLatitude.HasValue Then
                    scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = decGpsLatitude
                End If
                If Not intDeviceID.HasValue Then
                    scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
                End If
                scCommand.ExecuteNonQuery()
            End Using
            ' Runs inside the same transaction and session as the insert, so @@Identity sees the
            ' key that insert just generated, even before the commit.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' @@Identity comes back as a numeric value, and CInt narrows it to Integer. If the
                ' session has generated no identity value, ExecuteScalar returns DBNull, CInt
                ' throws, and the caller gets the ApplicationException below.
                Return CInt(scCommand.ExecuteScalar())
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Insert: Error inserting record to table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Transactional counterpart of the first Insert: the caller supplies DeliveryEventID, and the
    ''' command joins stTransaction. No key is read back because the caller already knows it.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                        ByVal intDeliveryEventID As Integer, _
                        ByVal intDeliveryID As Integer, _
                        ByVal intOrderID As Integer, _
                        ByVal strDeliveryAcceptPerson As String, _
                        ByVal abytDeliveryAcceptSignature() As Byte, _
                        ByVal strPaymentType As String, _
                        ByVal decPaymentAmount As Decimal, _
                        ByVal dtDeliveryAcceptTimestamp As Date, _
                        ByVal intDeliverEmployeeID As Integer, _
                        ByVal intDeliveredCartonCount As Integer, _
                        ByVal intDeliveredHookCount As Integer, _
            Optional ByVal intHooksUsed As Nullable(Of Integer) = Nothing, _
            Optional ByVal intHooksReturned As Nullable(Of Integer) = Nothing, _
            Optional ByVal decGpsLongitude As Nullable(Of Decimal) = Nothing, _
            Optional ByVal decGpsLatitude As Nullable(Of Decimal) = Nothing, _
            Optional ByVal intDeviceID As Nullable(Of Integer) = Nothing _
            )
        Try

            Const strSql As String = "INSERT INTO [DeliveryEvent] ([DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID]) VALUES (@DeliveryEventID, @DeliveryID, @OrderID, @DeliveryAcceptPerson, @DeliveryAcceptSignature, @PaymentType, @PaymentAmount, @DeliveryAcceptTimestamp, @DeliverEmployeeID, @DeliveredCartonCount, @DeliveredHookCount, @HooksUsed, @HooksReturned, @GpsLongitude, @GpsLatitude, @DeviceID)"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The caller-chosen key goes in as given. Whether an explicit value is accepted
                ' depends on the table's key definition, as noted for InsertManualKeys.
                scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
                scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                scCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = strDeliveryAcceptPerson
                scCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = abytDeliveryAcceptSignature
                scCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = strPaymentType
                scCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = decPaymentAmount
                scCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = dtDeliveryAcceptTimestamp
                scCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = intDeliverEmployeeID
                scCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = intDeliveredCartonCount
                scCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = intDeliveredHookCount
                If Not intHooksUsed.HasValue Then
                    scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = intHooksUsed
                End If
                If Not intHooksReturned.HasValue Then
                    scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = intHooksReturned
                End If
                If Not decGpsLongitude.HasValue Then
                    scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = decGpsLongitude
                End If
                If Not decGpsLatitude.HasValue Then
                    scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = decGpsLatitude
                End If
                If Not intDeviceID.HasValue Then
                    scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
                End If
                ' On failure the exception is wrapped, but the transaction is neither rolled back
                ' nor committed. The caller decides what happens to any earlier work in
                ' stTransaction.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Insert: Error inserting record to table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Sub

End Class
