' Writes single rows into the PosPaymentsTransaction SQL Server table with parameterized INSERT
' statements that name all thirteen columns. The constants pair each column name with its
' SqlDbType. The InsertManualKeys overloads use those names to read values out of a row object,
' while the Insert overloads take each column as an argument and send absent optional values as
' SQL NULL. The overloads differ in who owns the connection: one pair opens and closes its own
' connection from Connection.PcsConnectionString, another pair runs on a caller's open connection,
' and the last also joins a caller's SqlTransaction. Every overload passes ThreadAbortException
' through and wraps other failures in ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

    ''' <summary>
    ''' Key column, sent by every overload. The Insert overloads take it as a non-nullable Guid
    ''' supplied by the caller, and nothing in this class generates one.
    ''' </summary>
    Public Const FieldNameTransactionGuid As String = "TransactionGuid"
    ''' <summary>
    ''' Each Parameters.Add call below writes its SqlDbType out directly rather than using these
    ''' FieldType constants, so changing a column's type means editing both the constant and every
    ''' matching Add call.
    ''' </summary>
    Public Const FieldTypeTransactionGuid As SqlDbType = SqlDbType.UniqueIdentifier

    ''' <summary>
    ''' TransactionSaleID and TransactionPaymentID are non-nullable Long arguments of Insert. BigInt
    ''' covers the full Long range, so no narrowing happens on the way to the server.
    ''' </summary>
    Public Const FieldNameTransactionSaleID As String = "TransactionSaleID"
    Public Const FieldTypeTransactionSaleID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNameTransactionPaymentID As String = "TransactionPaymentID"
    Public Const FieldTypeTransactionPaymentID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' TransactionAmount is the only Decimal column that Insert always sends as a value.
    ''' TransactionAmount2 and TransactionAmountRounded accept Nothing and are then stored as SQL
    ''' NULL.
    ''' </summary>
    Public Const FieldNameTransactionAmount As String = "TransactionAmount"
    Public Const FieldTypeTransactionAmount As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameTransactionAmount2 As String = "TransactionAmount2"
    Public Const FieldTypeTransactionAmount2 As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameTransactonReceipt As String = "TransactonReceipt"
    Public Const FieldTypeTransactonReceipt As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' TransactionRef and TransactionAuthNo, like the receipt, become NULL only when the argument
    ''' is Nothing. An empty string "" is not Nothing, so it is stored as an empty VarChar, not as
    ''' NULL.
    ''' </summary>
    Public Const FieldNameTransactionRef As String = "TransactionRef"
    Public Const FieldTypeTransactionRef As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameTransactionAuthNo As String = "TransactionAuthNo"
    Public Const FieldTypeTransactionAuthNo As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' SqlDbType.DateTime has a narrower range and coarser precision than .NET DateTime. A
    ''' DateTime.MinValue argument is therefore rejected when the command runs and surfaces as the
    ''' wrapped ApplicationException, and stored times are rounded by the server.
    ''' </summary>
    Public Const FieldNameTransactionTimestamp As String = "TransactionTimestamp"
    Public Const FieldTypeTransactionTimestamp As SqlDbType = SqlDbType.DateTime

    ''' <summary>
    ''' Both flags are Bit columns. A Boolean? of True is stored as 1, False as 0, and Nothing as
    ''' NULL, so readers may see three states.
    ''' </summary>
    Public Const FieldNameTransactionReversed As String = "TransactionReversed"
    Public Const FieldTypeTransactionReversed As SqlDbType = SqlDbType.Bit

    Public Const FieldNameTransactionReversal As String = "TransactionReversal"
    Public Const FieldTypeTransactionReversal As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Uses the same UniqueIdentifier type as TransactionGuid. Insert takes it as Guid?, so leaving
    ''' it as Nothing stores NULL.
    ''' </summary>
    Public Const FieldNameTransactionReversalOf As String = "TransactionReversalOf"
    Public Const FieldTypeTransactionReversalOf As SqlDbType = SqlDbType.UniqueIdentifier

    Public Const FieldNameTransactionAmountRounded As String = "TransactionAmountRounded"
    Public Const FieldTypeTransactionAmountRounded As SqlDbType = SqlDbType.Decimal

    ' /// <summary>
    ' /// Inserts a new PosPaymentsTransaction record to the PosPaymentsTransaction table.
    ' /// </summary>
    Friend Shared Sub Insert(ByVal guidTransactionGuid As System.Guid, ByVal lngTransactionSaleID As Long, ByVal lngTransactionPaymentID As Long, ByVal decTransactionAmount As Decimal, ByVal decTransactionAmount2 As Decimal?, ByVal strTransactonReceipt As String, ByVal strTransactionRef As String, ByVal strTransactionAuthNo As String, ByVal dtTransactionTimestamp As DateTime?, ByVal blnTransactionReversed As Boolean?, ByVal blnTransactionReversal As Boolean?, ByVal guidTransactionReversalOf As System.Guid?, ByVal decTransactionAmountRounded As Decimal?)

        ' The Try covers connecting, building parameters and executing. Any failure in those steps
        ' reaches the catch blocks at the end.
        Try

            ' The column list and the VALUES list are in the same order with thirteen entries
            ' each. Parameters are bound by @name, not by position, so each name added below must
            ' match one in this text exactly.
            Const sCmd As String = "INSERT INTO [PosPaymentsTransaction] ([TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]) VALUES (@TransactionGuid, @TransactionSaleID, @TransactionPaymentID, @TransactionAmount, @TransactionAmount2, @TransactonReceipt, @TransactionRef, @TransactionAuthNo, @TransactionTimestamp, @TransactionReversed, @TransactionReversal, @TransactionReversalOf, @TransactionAmountRounded)"

            ' A fresh connection is opened for this single insert, so the row is committed on its
            ' own, independent of any other work the caller is doing. The Using disposes it on
            ' every exit, which returns it to the ADO.NET pool.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(sCmd, scConnection)
                    ' If the insert runs longer than 30 seconds, SqlClient raises a SqlException,
                    ' which the general catch below wraps.
                    scCommand.CommandTimeout = 30

                    ' The first four columns have non-nullable argument types, so their values are
                    ' assigned directly with no NULL handling.
                    scCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = guidTransactionGuid

                    scCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = lngTransactionSaleID

                    scCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = lngTransactionPaymentID

                    scCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = decTransactionAmount

                    ' A parameter whose Value is Nothing is not sent at all, so the server would
                    ' report a missing parameter. DBNull.Value is what makes SqlClient send SQL
                    ' NULL. For example, Nothing for decTransactionAmount2 stores NULL, and 0
                    ' stores 0.
                    If decTransactionAmount2 Is Nothing Then
                        scCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        ' CDec unwraps the Decimal? into a plain Decimal. This branch runs only
                        ' when it holds a value.
                        scCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = CDec(decTransactionAmount2)
                    End If

                    ' The string checks test only for Nothing. "" and whitespace pass to the Else
                    ' branch and are stored unchanged.
                    If strTransactonReceipt Is Nothing Then
                        scCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = strTransactonReceipt
                    End If

                    If strTransactionRef Is Nothing Then
                        scCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = strTransactionRef
                    End If

                    If strTransactionAuthNo Is Nothing Then
                        scCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = strTransactionAuthNo
                    End If

                    ' A Nothing timestamp stores NULL. Nothing in this method fills in the current
                    ' time.
                    If dtTransactionTimestamp Is Nothing Then
                        scCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' CDate unwraps the DateTime? as it is. No time-zone or Kind conversion
                        ' happens before the value is sent.
                        scCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = CDate(dtTransactionTimestamp)
                    End If

                    If blnTransactionReversed Is Nothing Then
                        scCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        ' CBool unwraps the Boolean?, so a caller's True reaches the Bit parameter
                        ' as 1.
                        scCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = CBool(blnTransactionReversed)
                    End If

                    If blnTransactionReversal Is Nothing Then
                        scCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = CBool(blnTransactionReversal)
                    End If

                    If guidTransactionReversalOf Is Nothing Then
                        scCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        ' CType to Guid unwraps the Guid? after the Nothing check has ruled out
                        ' the empty case.
                        scCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = CType(guidTransactionReversalOf, System.Guid)
                    End If

                    If decTransactionAmountRounded Is Nothing Then
                        scCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = CDec(decTransactionAmountRounded)
                    End If

                    ' The affected-row count returned here is discarded. Success is signalled only
                    ' by the absence of an exception. A constraint violation, such as a duplicate
                    ' key if the table defines one, raises SqlException and ends up wrapped below.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Runs only on the success path. When an exception is thrown, the enclosing Using
                ' still closes the connection through Dispose.
                scConnection.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so it is not turned into an
            ' ApplicationException by the general catch that follows.
            Throw

        Catch exError As Exception
            ' Wraps the failure with the table name prepended to the original message and keeps
            ' the original as InnerException. Callers that need the SqlException number must look
            ' there.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.Insert: Error inserting record to table ""PosPaymentsTransaction"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the same thirteen columns, taking every value from drRow by the column-name
    ''' constants instead of from separate arguments. It opens and closes its own connection, like
    ''' the first Insert overload.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPosPaymentsTransaction)

        Try

            Const sCmd As String = "INSERT INTO [PosPaymentsTransaction] ([TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]) VALUES (@TransactionGuid, @TransactionSaleID, @TransactionPaymentID, @TransactionAmount, @TransactionAmount2, @TransactonReceipt, @TransactionRef, @TransactionAuthNo, @TransactionTimestamp, @TransactionReversed, @TransactionReversal, @TransactionReversalOf, @TransactionAmountRounded)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(sCmd, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Each value is assigned exactly as the row's indexer returns it. There is no
                    ' Nothing-to-DBNull step as in Insert, so a missing value must already come
                    ' back as DBNull.Value. A Nothing here would leave the parameter unsent and
                    ' the server would reject the command.
                    scCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameTransactionGuid)

                    scCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = drRow(FieldNameTransactionSaleID)

                    scCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = drRow(FieldNameTransactionPaymentID)

                    scCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = drRow(FieldNameTransactionAmount)

                    ' The row value is boxed as Object, so its runtime type must be something
                    ' SqlClient can convert to the declared SqlDbType. A string in a Decimal
                    ' column, for example, fails at ExecuteNonQuery.
                    scCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = drRow(FieldNameTransactionAmount2)

                    scCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = drRow(FieldNameTransactonReceipt)

                    scCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = drRow(FieldNameTransactionRef)

                    scCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = drRow(FieldNameTransactionAuthNo)

                    scCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = drRow(FieldNameTransactionTimestamp)

                    scCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = drRow(FieldNameTransactionReversed)

                    scCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = drRow(FieldNameTransactionReversal)

                    scCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameTransactionReversalOf)

                    scCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = drRow(FieldNameTransactionAmountRounded)

                    ' As in Insert, the row count is not checked, and any server error becomes the
                    ' wrapped exception below.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Closes the connection on success. On failure, Dispose at End Using closes it.
                scConnection.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            ' The message text uses the same Insert prefix as the other overloads, so the stack
            ' trace and InnerException are what identify this overload as the source.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.Insert: Error inserting record to table ""PosPaymentsTransaction"": " & exError.Message, exError)

        End Try

    End Sub

    ' /// <summary>
    ' /// Inserts a new PosPaymentsTransaction record to the PosPaymentsTransaction table.
    ' /// </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal guidTransactionGuid As System.Guid, ByVal lngTransactionSaleID As Long, ByVal lngTransactionPaymentID As Long, ByVal decTransactionAmount As Decimal, ByVal decTransactionAmount2 As Decimal?, ByVal strTransactonReceipt As String, ByVal strTransactionRef As String, ByVal strTransactionAuthNo As String, ByVal dtTransactionTimestamp As DateTime?, ByVal blnTransactionReversed As Boolean?, ByVal blnTransactionReversal As Boolean?, ByVal guidTransactionReversalOf As System.Guid?, ByVal decTransactionAmountRounded As Decimal?)

        Try

            Const sCmd As String = "INSERT INTO [PosPaymentsTransaction] ([TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]) VALUES (@TransactionGuid, @TransactionSaleID, @TransactionPaymentID, @TransactionAmount, @TransactionAmount2, @TransactonReceipt, @TransactionRef, @TransactionAuthNo, @TransactionTimestamp, @TransactionReversed, @TransactionReversal, @TransactionReversalOf, @TransactionAmountRounded)"

            ' Runs on the caller's connection, which must already be open, since ExecuteNonQuery
            ' on a closed connection throws and is wrapped below. This method never opens or
            ' closes it, which lets one connection serve several inserts.
            Using scCommand As SqlCommand = New SqlCommand(sCmd, scConnection)

                ' Same 30-second limit as the other overloads, applied per command rather than per
                ' connection.
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = guidTransactionGuid

                scCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = lngTransactionSaleID

                scCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = lngTransactionPaymentID

                scCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = decTransactionAmount

                ' NULL mapping and unwrapping follow the same rules as the first Insert overload.
                If decTransactionAmount2 Is Nothing Then
                    scCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = CDec(decTransactionAmount2)
                End If

                If strTransactonReceipt Is Nothing Then
                    scCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = strTransactonReceipt
                End If

                If strTransactionRef Is Nothing Then
                    scCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = strTransactionRef
                End If

                If strTransactionAuthNo Is Nothing Then
                    scCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = strTransactionAuthNo
                End If

                If dtTransactionTimestamp Is Nothing Then
                    scCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = CDate(dtTransactionTimestamp)
                End If

                If blnTransactionReversed Is Nothing Then
                    scCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = CBool(blnTransactionReversed)
                End If

                If blnTransactionReversal Is Nothing Then
                    scCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = CBool(blnTransactionReversal)
                End If

                If guidTransactionReversalOf Is Nothing Then
                    scCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = CType(guidTransactionReversalOf, System.Guid)
                End If

                If decTransactionAmountRounded Is Nothing Then
                    scCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = CDec(decTransactionAmountRounded)
                End If

                ' After this call the connection stays open, and the caller remains responsible
                ' for closing it.
                scCommand.ExecuteNonQuery()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            ' The caller's connection is left in whatever state the failure produced. Only the
            ' exception is wrapped.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.Insert: Error inserting record to table ""PosPaymentsTransaction"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based variant on a caller-supplied open connection. It has the same DBNull requirement
    ''' for row values as the other InsertManualKeys and leaves the connection open.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosPaymentsTransaction)

        Try

            Const sCmd As String = "INSERT INTO [PosPaymentsTransaction] ([TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]) VALUES (@TransactionGuid, @TransactionSaleID, @TransactionPaymentID, @TransactionAmount, @TransactionAmount2, @TransactonReceipt, @TransactionRef, @TransactionAuthNo, @TransactionTimestamp, @TransactionReversed, @TransactionReversal, @TransactionReversalOf, @TransactionAmountRounded)"

            Using scCommand As SqlCommand = New SqlCommand(sCmd, scConnection)

                scCommand.CommandTimeout = 30

                ' Values come from the row by the same name constants, with no conversion or NULL
                ' mapping.
                scCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameTransactionGuid)

                scCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = drRow(FieldNameTransactionSaleID)

                scCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = drRow(FieldNameTransactionPaymentID)

                scCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = drRow(FieldNameTransactionAmount)

                scCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = drRow(FieldNameTransactionAmount2)

                scCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = drRow(FieldNameTransactonReceipt)

                scCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = drRow(FieldNameTransactionRef)

                scCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = drRow(FieldNameTransactionAuthNo)

                scCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = drRow(FieldNameTransactionTimestamp)

                scCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = drRow(FieldNameTransactionReversed)

                scCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = drRow(FieldNameTransactionReversal)

                scCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameTransactionReversalOf)

                scCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = drRow(FieldNameTransactionAmountRounded)

                ' On success the row is written and the connection remains open for further
                ' commands from the caller.
                scCommand.ExecuteNonQuery()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            ' The message is shared with the Insert overloads. The inner exception carries the
            ' original error.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.Insert: Error inserting record to table ""PosPaymentsTransaction"": " & exError.Message, exError)

        End Try

    End Sub

    ' /// <summary>
    ' /// Inserts a new PosPaymentsTransaction record to the PosPaymentsTransaction table.
    ' /// </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidTransactionGuid As System.Guid, ByVal lngTransactionSaleID As Long, ByVal lngTransactionPaymentID As Long, ByVal decTransactionAmount As Decimal, ByVal decTransactionAmount2 As Decimal?, ByVal strTransactonReceipt As String, ByVal strTransactionRef As String, ByVal strTransactionAuthNo As String, ByVal dtTransactionTimestamp As DateTime?, ByVal blnTransactionReversed As Boolean?, ByVal blnTransactionReversal As Boolean?, ByVal guidTransactionReversalOf As System.Guid?, ByVal decTransactionAmountRounded As Decimal?)

        Try

            ' Same INSERT text as the other overloads. Only the way the command is attached to the
            ' connection differs.
            Const sCmd As String = "INSERT INTO [PosPaymentsTransaction] ([TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]) VALUES (@TransactionGuid, @TransactionSaleID, @TransactionPaymentID, @TransactionAmount, @TransactionAmount2, @TransactonReceipt, @TransactionRef, @TransactionAuthNo, @TransactionTimestamp, @TransactionReversed, @TransactionReversal, @TransactionReversalOf, @TransactionAmountRounded)"

            ' Passing stTransaction enlists the command in the caller's local transaction.
            ' SqlClient refuses to run a command on a connection with a pending transaction unless
            ' the command's Transaction is set, and stTransaction must belong to scConnection.
            Using scCommand As SqlCommand = New SqlCommand(sCmd, scConnection, stTransaction)

                ' A timeout here raises SqlException but does not roll back the caller's
                ' transaction. That decision stays with the caller.
                scCommand.CommandTimeout = 30

                ' Parameter binding is identical to the other Insert overloads, so the row written
                ' is the same whether or not a transaction is used.
                scCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = guidTransactionGuid

                scCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = lngTransactionSaleID

                scCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = lngTransactionPaymentID

                scCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = decTransactionAmount

                If decTransactionAmount2 Is Nothing Then
                    scCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = CDec(decTransactionAmount2)
                End If

                If strTransactonReceipt Is Nothing Then
                    scCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = strTransactonReceipt
                End If

                If strTransactionRef Is Nothing Then
                    scCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = strTransactionRef
                End If

                If strTransactionAuthNo Is Nothing Then
                    scCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = strTransactionAuthNo
                End If

                If dtTransactionTimestamp Is Nothing Then
                    scCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = CDate(dtTransactionTimestamp)
                End If

                If blnTransactionReversed Is Nothing Then
                    scCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = CBool(blnTransactionReversed)
                End If

                If blnTransactionReversal Is Nothing Then
                    scCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = CBool(blnTransactionReversal)
                End If

                If guidTransactionReversalOf Is Nothing Then
                    scCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = CType(guidTransactionReversalOf, System.Guid)
                End If

                If decTransactionAmountRounded Is Nothing Then
                    scCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = CDec(decTransactionAmountRounded)
                End If

                ' The row becomes visible to other connections only when the caller commits
                ' stTransaction. A rollback by the caller removes it.
                scCommand.ExecuteNonQuery()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Passes ThreadAbortException through without wrapping, as the other overloads do.
            Throw

        Catch exError As Exception
            ' This method does not commit or roll back on error. The caller must catch this
            ' ApplicationException and decide whether to roll back stTransaction.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.Insert: Error inserting record to table ""PosPaymentsTransaction"": " & exError.Message, exError)

        End Try

    End Sub

End Class
