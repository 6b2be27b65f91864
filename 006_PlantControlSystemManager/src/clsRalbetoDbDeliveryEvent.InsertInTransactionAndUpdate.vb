' Writes DeliveryEvent rows to SQL Server through parameterized INSERT and UPDATE statements,
' taking values either from a clsRalbetoDrDeliveryEvent row or from typed arguments. The two
' insert methods run on a connection and transaction that the caller supplies, so several inserts
' can be committed or rolled back together. InsertAutoKeys lets the database create the key and
' copies it back into the row, while InsertManualKeys sends the key that the row already holds.
' Three Update overloads open and close their own connection from
' Connection.RalbetoConnectionString, and one runs on a connection the caller provides. Every
' method rethrows ThreadAbortException unchanged and wraps any other exception in an
' ApplicationException that names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent



    ''' <summary>
    ''' Inserts every column except DeliveryEventID and then stores the key the database generated
    ''' into the row's DeliveryEventID field, so the caller holds the new key afterwards. The
    ''' connection must already be open and stStransaction must belong to it. Nothing is committed
    ''' here; the caller's transaction decides whether the insert and the key lookup take effect.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrDeliveryEvent)
        Try
            Const strInsertSql As String = _
                "INSERT INTO [DeliveryEvent] ([DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID]) " & _
                    "VALUES (@DeliveryID, @OrderID, @DeliveryAcceptPerson, @DeliveryAcceptSignature, @PaymentType, @PaymentAmount, @DeliveryAcceptTimestamp, @DeliverEmployeeID, @DeliveredCartonCount, @DeliveredHookCount, @HooksUsed, @HooksReturned, @GpsLongitude, @GpsLatitude, @DeviceID)"
            ' The command is enlisted in the caller's transaction so that it can run on a
            ' connection that has a pending transaction, and so that the insert rolls back with
            ' the rest of the caller's work.
            Using scmCommand As New SqlCommand(strInsertSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Each value is read straight from the row, so a DBNull held in the row is sent as
                ' SQL NULL; unlike the argument-based Update overloads, no Nullable checks are
                ' needed here.
                scmCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value() = drRow(FieldNameDeliveryID)
                scmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value() = drRow(FieldNameOrderID)
                scmCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value() = drRow(FieldNameDeliveryAcceptPerson)
                ' The signature is sent as a binary Image value, and the row field is expected to
                ' hold a byte array or DBNull.
                scmCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value() = drRow(FieldNameDeliveryAcceptSignature)
                scmCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value() = drRow(FieldNamePaymentType)
                scmCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value() = drRow(FieldNamePaymentAmount)
                scmCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value() = drRow(FieldNameDeliveryAcceptTimestamp)
                scmCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value() = drRow(FieldNameDeliverEmployeeID)
                scmCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value() = drRow(FieldNameDeliveredCartonCount)
                scmCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value() = drRow(FieldNameDeliveredHookCount)
                scmCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value() = drRow(FieldNameHooksUsed)
                scmCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value() = drRow(FieldNameHooksReturned)
                scmCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value() = drRow(FieldNameGpsLongitude)
                scmCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value() = drRow(FieldNameGpsLatitude)
                scmCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value() = drRow(FieldNameDeviceID)
                scmCommand.ExecuteNonQuery()
            End Using
            ' SELECT @@Identity returns the last identity value generated in this session, so it
            ' must run on the same connection and transaction, directly after the insert. If this
            ' lookup fails, the insert has already run, and only a rollback by the caller removes
            ' it.
            Using scmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' ExecuteScalar returns the first column of the first row, and that object is
                ' stored in the row as it is, so the row's field type decides how the value is
                ' held.
                drRow(FieldNameDeliveryEventID) = scmCommand.ExecuteScalar
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As System.Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the method and table prefix.
            Throw New System.ApplicationException("clsRalbetoDbDeliveryEvent.InsertAutoKeys: Error inserting record to table ""DeliveryEvent"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts every column, DeliveryEventID included, taking each value from the row, for callers
    ''' that assign the key themselves. No key is read back because the row already holds it. It
    ''' runs in the caller's transaction just as InsertAutoKeys does, and it also leaves commit and
    ''' rollback to the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrDeliveryEvent)
        Try
            Const strInsertSql As String = _
                "INSERT INTO [DeliveryEvent] ([DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID]) " & _
                    "VALUES (@DeliveryEventID, @DeliveryID, @OrderID, @DeliveryAcceptPerson, @DeliveryAcceptSignature, @PaymentType, @PaymentAmount, @DeliveryAcceptTimestamp, @DeliverEmployeeID, @DeliveredCartonCount, @DeliveredHookCount, @HooksUsed, @HooksReturned, @GpsLongitude, @GpsLatitude, @DeviceID)"
            Using scmCommand As New SqlCommand(strInsertSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value() = drRow(FieldNameDeliveryEventID)
                scmCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value() = drRow(FieldNameDeliveryID)
                scmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value() = drRow(FieldNameOrderID)
                scmCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value() = drRow(FieldNameDeliveryAcceptPerson)
                scmCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value() = drRow(FieldNameDeliveryAcceptSignature)
                scmCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value() = drRow(FieldNamePaymentType)
                scmCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value() = drRow(FieldNamePaymentAmount)
                scmCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value() = drRow(FieldNameDeliveryAcceptTimestamp)
                scmCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value() = drRow(FieldNameDeliverEmployeeID)
                scmCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value() = drRow(FieldNameDeliveredCartonCount)
                scmCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value() = drRow(FieldNameDeliveredHookCount)
                scmCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value() = drRow(FieldNameHooksUsed)
                scmCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value() = drRow(FieldNameHooksReturned)
                scmCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value() = drRow(FieldNameGpsLongitude)
                scmCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value() = drRow(FieldNameGpsLatitude)
                scmCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value() = drRow(FieldNameDeviceID)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbDeliveryEvent.Insert: Error inserting record to table ""DeliveryEvent"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every column of the row whose DeliveryEventID matches, using a connection this
    ''' method opens for itself. The result of ExecuteNonQuery is ignored, so an ID that matches no
    ''' row updates nothing and raises no error. The five Nullable arguments are the only ones that
    ''' can set a column to NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal intDeliveryEventID As Integer, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer, ByVal strDeliveryAcceptPerson As String, ByVal abytDeliveryAcceptSignature() As Byte, ByVal strPaymentType As String, ByVal decPaymentAmount As Decimal, ByVal dtDeliveryAcceptTimestamp As Date, ByVal intDeliverEmployeeID As Integer, ByVal intDeliveredCartonCount As Integer, ByVal intDeliveredHookCount As Integer, ByVal intHooksUsed As Integer?, ByVal intHooksReturned As Integer?, ByVal decGpsLongitude As Decimal?, ByVal decGpsLatitude As Decimal?, ByVal intDeviceID As Integer?)
        Try
            Const strUpdateSql As String = _
                "UPDATE [DeliveryEvent] " & _
                    "SET [DeliveryID] = @DeliveryID, [OrderID] = @OrderID, [DeliveryAcceptPerson] = @DeliveryAcceptPerson, [DeliveryAcceptSignature] = @DeliveryAcceptSignature, [PaymentType] = @PaymentType, [PaymentAmount] = @PaymentAmount, [DeliveryAcceptTimestamp] = @DeliveryAcceptTimestamp, [DeliverEmployeeID] = @DeliverEmployeeID, [DeliveredCartonCount] = @DeliveredCartonCount, [DeliveredHookCount] = @DeliveredHookCount, [HooksUsed] = @HooksUsed, [HooksReturned] = @HooksReturned, [GpsLongitude] = @GpsLongitude, [GpsLatitude] = @GpsLatitude, [DeviceID] = @DeviceID " & _
                    "WHERE [DeliveryEventID] = @DeliveryEventID"
            ' The Using block disposes the connection even when the update throws, so a failure
            ' leaves no connection open.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlCommand(strUpdateSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value() = intDeliveryEventID
                    scmCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value() = intDeliveryID
                    scmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value() = intOrderID
                    scmCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value() = strDeliveryAcceptPerson
                    scmCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value() = abytDeliveryAcceptSignature
                    scmCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value() = strPaymentType
                    scmCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value() = decPaymentAmount
                    scmCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value() = dtDeliveryAcceptTimestamp
                    scmCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value() = intDeliverEmployeeID
                    scmCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value() = intDeliveredCartonCount
                    scmCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value() = intDeliveredHookCount
                    ' An empty Nullable is sent as DBNull.Value so that the column becomes SQL
                    ' NULL. For example, intHooksUsed = Nothing writes NULL, while intHooksUsed =
                    ' 3 writes 3. The same pattern follows for HooksReturned, the two GPS values
                    ' and DeviceID.
                    If Not intHooksUsed.HasValue Then
                        scmCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value() = DBNull.Value
                    Else
                        scmCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value() = intHooksUsed
                    End If
                    If Not intHooksReturned.HasValue Then
                        scmCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value() = DBNull.Value
                    Else
                        scmCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value() = intHooksReturned
                    End If
                    ' The GPS Decimal parameters are added with no precision or scale set, so
                    ' those come from the value that is passed.
                    If Not decGpsLongitude.HasValue Then
                        scmCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value() = DBNull.Value
                    Else
                        scmCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value() = decGpsLongitude
                    End If
                    If Not decGpsLatitude.HasValue Then
                        scmCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value() = DBNull.Value
                    Else
                        scmCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value() = decGpsLatitude
                    End If
                    If Not intDeviceID.HasValue Then
                        scmCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value() = DBNull.Value
                    Else
                        scmCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value() = intDeviceID
                    End If
                    ' One statement is executed with no transaction, so the update is committed as
                    ' soon as it succeeds.
                    scmCommand.ExecuteNonQuery()
                End Using
                ' The explicit Close runs only on success; on an exception, disposal by the Using
                ' block closes the connection.
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbDeliveryEvent.Update: Error updating record in table ""DeliveryEvent"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same full-row UPDATE, but takes every value, including the DeliveryEventID key used
    ''' in the WHERE clause, from the row. Any DBNull held in the row is written as NULL. The method
    ''' opens and closes its own connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrDeliveryEvent)
        Try
            Const strUpdateSql As String = _
                "UPDATE [DeliveryEvent] " & _
                    "SET [DeliveryID] = @DeliveryID, [OrderID] = @OrderID, [DeliveryAcceptPerson] = @DeliveryAcceptPerson, [DeliveryAcceptSignature] = @DeliveryAcceptSignature, [PaymentType] = @PaymentType, [PaymentAmount] = @PaymentAmount, [DeliveryAcceptTimestamp] = @DeliveryAcceptTimestamp, [DeliverEmployeeID] = @DeliverEmployeeID, [DeliveredCartonCount] = @DeliveredCartonCount, [DeliveredHookCount] = @DeliveredHookCount, [HooksUsed] = @HooksUsed, [HooksReturned] = @HooksReturned, [GpsLongitude] = @GpsLongitude, [GpsLatitude] = @GpsLatitude, [DeviceID] = @DeviceID " & _
                    "WHERE [DeliveryEventID] = @DeliveryEventID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlCommand(strUpdateSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    ' The WHERE key is the row's current DeliveryEventID, so the row must already
                    ' hold the key of an existing record, for example one set by InsertAutoKeys.
                    scmCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value() = drRow(FieldNameDeliveryEventID)
                    scmCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value() = drRow(FieldNameDeliveryID)
                    scmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value() = drRow(FieldNameOrderID)
                    scmCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value() = drRow(FieldNameDeliveryAcceptPerson)
                    scmCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value() = drRow(FieldNameDeliveryAcceptSignature)
                    scmCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value() = drRow(FieldNamePaymentType)
                    scmCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value() = drRow(FieldNamePaymentAmount)
                    scmCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value() = drRow(FieldNameDeliveryAcceptTimestamp)
                    scmCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value() = drRow(FieldNameDeliverEmployeeID)
                    scmCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value() = drRow(FieldNameDeliveredCartonCount)
                    scmCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value() = drRow(FieldNameDeliveredHookCount)
                    scmCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value() = drRow(FieldNameHooksUsed)
                    scmCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value() = drRow(FieldNameHooksReturned)
                    scmCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value() = drRow(FieldNameGpsLongitude)
                    scmCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value() = drRow(FieldNameGpsLatitude)
                    scmCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value() = drRow(FieldNameDeviceID)
                    scmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbDeliveryEvent.Update: Error updating record in table ""DeliveryEvent"": " & exError.Message, exError)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal intDeliveryEventID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strUpdateSql As String
        Dim lstSetColumns As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' This check throws inside the Try block, so the general catch below wraps it a
                ' second time, adding the Update prefix in front of this message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading "@", not just one, and the column name is placed
                ' in brackets while the parameter itself keeps its full name. For example,
                ' "@DeviceID" becomes "[DeviceID] = @DeviceID".
                lstSetColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Only column names are built into the text; the values stay in parameters. A caller
            ' parameter named @DeliveryEventID would repeat the key parameter that is added below.
            strUpdateSql = _
                "UPDATE [DeliveryEvent] " & _
                    "SET " & String.Join(", ", lstSetColumns.ToArray()) & _
                    " WHERE [DeliveryEventID] = @DeliveryEventID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlCommand(strUpdateSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    ' The key parameter is added first and the caller's parameters after it;
                    ' because SQL Server binds by name, the order does not matter.
                    scmCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value() = intDeliveryEventID
                    ' The caller's SqlParameter objects are added themselves, not copies, so their
                    ' types, sizes and values are used exactly as the caller set them.
                    scmCommand.Parameters.AddRange(aspParams)
                    scmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbDeliveryEvent.Update: Error updating record in table ""DeliveryEvent"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same full-row UPDATE as the argument-based overload above, but on a connection the
    ''' caller owns. That connection must already be open, and it is neither opened nor closed here.
    ''' No transaction is passed, so the command runs outside any transaction held on that
    ''' connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intDeliveryEventID As Integer, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer, ByVal strDeliveryAcceptPerson As String, ByVal abytDeliveryAcceptSignature() As Byte, ByVal strPaymentType As String, ByVal decPaymentAmount As Decimal, ByVal dtDeliveryAcceptTimestamp As Date, ByVal intDeliverEmployeeID As Integer, ByVal intDeliveredCartonCount As Integer, ByVal intDeliveredHookCount As Integer, ByVal intHooksUsed As Integer?, ByVal intHooksReturned As Integer?, ByVal decGpsLongitude As Decimal?, ByVal decGpsLatitude As Decimal?, ByVal intDeviceID As Integer?)
        Try
            Const strUpdateSql As String = _
                "UPDATE [DeliveryEvent] " & _
                    "SET [DeliveryID] = @DeliveryID, [OrderID] = @OrderID, [DeliveryAcceptPerson] = @DeliveryAcceptPerson, [DeliveryAcceptSignature] = @DeliveryAcceptSignature, [PaymentType] = @PaymentType, [PaymentAmount] = @PaymentAmount, [DeliveryAcceptTimestamp] = @DeliveryAcceptTimestamp, [DeliverEmployeeID] = @DeliverEmployeeID, [DeliveredCartonCount] = @DeliveredCartonCount, [DeliveredHookCount] = @DeliveredHookCount, [HooksUsed] = @HooksUsed, [HooksReturned] = @HooksReturned, [GpsLongitude] = @GpsLongitude, [GpsLatitude] = @GpsLatitude, [DeviceID] = @DeviceID " & _
                    "WHERE [DeliveryEventID] = @DeliveryEventID"
            ' The command is disposed when the update finishes, but the connection stays open for
            ' the caller's next use.
            Using scmCommand As New SqlCommand(strUpdateSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value() = intDeliveryEventID
                scmCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value() = intDeliveryID
                scmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value() = intOrderID
                scmCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value() = strDeliveryAcceptPerson
                scmCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value() = abytDeliveryAcceptSignature
                scmCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value() = strPaymentType
                scmCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value() = decPaymentAmount
                scmCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value() = dtDeliveryAcceptTimestamp
                scmCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value() = intDeliverEmployeeID
                scmCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value() = intDeliveredCartonCount
                scmCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value() = intDeliveredHookCount
                ' Each empty Nullable becomes DBNull.Value, and so SQL NULL, exactly as in the
                ' overload that opens its own connection.
                If Not intHooksUsed.HasValue Then
                    scmCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value() = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value() = intHooksUsed
                End If
                If Not intHooksReturned.HasValue Then
                    scmCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value() = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value() = intHooksReturned
                End If
                If Not decGpsLongitude.HasValue Then
                    scmCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value() = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value() = decGpsLongitude
                End If
                If Not decGpsLatitude.HasValue Then
                    scmCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value() = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value() = decGpsLatitude
                End If
                If Not intDeviceID.HasValue Then
                    scmCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value() = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value() = intDeviceID
                End If
                ' Returns no row count, so a DeliveryEventID that matches no row finishes
                ' silently.
                scmCommand.ExecuteNonQuery()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Rethrown as it is, like in every other method, so that only ordinary failures get
            ' the ApplicationException wrapper.
            Throw
        Catch exError As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbDeliveryEvent.Update: Error updating record in table ""DeliveryEvent"": " & exError.Message, exError)
        End Try
    End Sub


End Class
