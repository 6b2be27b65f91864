Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region "Properties"

#End Region

#Region "Methods"

    ''' <param name="scConnection">The SqlConnection to be used to update the database</param>
    ''' <param name="intSpotlessID">Value to be inserted to field "SpotlessID"</param>
    ''' <param name="strPayloadID">Value to be inserted to field "PayloadID"</param>
    ''' <param name="intOrderID">Value to be inserted to field "OrderID"</param>
    ''' <param name="strBuyerOrderID">Value to be inserted to field "BuyerOrderID"</param>
    ''' <param name="strFrom_SpotlessBranchID">Value to be inserted to field "From_SpotlessBranchID". Can be Nothing.</param>
    ''' <param name="strFrom_SupplierCustNo">Value to be inserted to field "From_SupplierCustNo". Can be Nothing.</param>
    ''' <param name="strFrom_MincomAxis">Value to be inserted to field "From_MincomAxis". Can be Nothing.</param>
    ''' <param name="strTo_SpotlessSAPSupplierID">Value to be inserted to field "To_SpotlessSAPSupplierID". Can be Nothing.</param>
    ''' <param name="strTo_SpotlessSupplierID">Value to be inserted to field "To_SpotlessSupplierID". Can be Nothing.</param>
    ''' <param name="strTo_MincomAxis">Value to be inserted to field "To_MincomAxis". Can be Nothing.</param>
    ''' <param name="strSender_SpotlessBranchID">Value to be inserted to field "Sender_SpotlessBranchID". Can be Nothing.</param>
    ''' <param name="strSender_MincomAxisTPID">Value to be inserted to field "Sender_MincomAxisTPID". Can be Nothing.</param>
    ''' <param name="strSender_UserAgent">Value to be inserted to field "Sender_UserAgent". Can be Nothing.</param>
    ''' <param name="dtCreated">Value to be inserted to field "Created". Can be Nothing.</param>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal intSpotlessID As Integer, _
        ByVal strPayloadID As String, _
        ByVal intOrderID As Integer, _
        ByVal strBuyerOrderID As String, _
        ByVal strFrom_SpotlessBranchID As String, _
        ByVal strFrom_SupplierCustNo As String, _
        ByVal strFrom_MincomAxis As String, _
        ByVal strTo_SpotlessSAPSupplierID As String, _
        ByVal strTo_SpotlessSupplierID As String, _
        ByVal strTo_MincomAxis As String, _
        ByVal strSender_SpotlessBranchID As String, _
        ByVal strSender_MincomAxisTPID As String, _
        ByVal strSender_UserAgent As String, _
        ByVal dtCreated As Nullable(Of Date)) As System.Guid

        Try
            ' The column list and VALUES are matched by position inside the SQL itself. A column
            ' added here therefore needs a placeholder at the same place in VALUES and a matching
            ' Parameters.Add below, or the server rejects the statement.
            Dim strCommand As String = "INSERT INTO [SpotlessProcessedOrders] ([SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]) VALUES (@SpotlessID, @PayloadID, @OrderID, @BuyerOrderID, @SpotlessOrderID, @From_SpotlessBranchID, @From_SupplierCustNo, @From_MincomAxis, @To_SpotlessSAPSupplierID, @To_SpotlessSupplierID, @To_MincomAxis, @Sender_SpotlessBranchID, @Sender_MincomAxisTPID, @Sender_UserAgent, @Created)"
            Dim guidSpotlessOrderID As New System.Guid
            guidSpotlessOrderID = System.Guid.NewGuid

            ' Using disposes the command on every exit path, including the exception path into the
            ' Catch blocks. Disposing a SqlCommand does not close scConnection, which remains the
            ' caller's to manage.
            Using cmdCommand As New SqlCommand(strCommand, scConnection)
                ' CommandTimeout is in seconds. An INSERT still running after 15 seconds is
                ' cancelled, and SqlClient raises a SqlException that the general handler below
                ' wraps.
                cmdCommand.CommandTimeout = 15
                ' SqlClient binds parameters by name, not by the order of these Add calls. They
                ' can be reordered freely as long as each name matches a placeholder in strCommand
                ' exactly.
                cmdCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                ' The two VarChar values are assigned without a Nothing check, unlike the optional
                ' NVarChar ones below. A Nothing value here leaves the parameter without a value,
                ' SqlClient reports it as not supplied, and the call fails with the wrapped
                ' exception instead of storing NULL.
                cmdCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
                cmdCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                cmdCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
                ' The key generated above is bound here, and the same value is returned after the
                ' insert.
                cmdCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                ' Each optional string becomes DBNull.Value when it is Nothing, so its column gets
                ' SQL NULL. An empty string is not Nothing: strFrom_SpotlessBranchID = Nothing
                ' stores NULL, while "" stores a zero-length value. Only one of the two Add calls
                ' runs, so each parameter name is added exactly once.
                If strFrom_SpotlessBranchID Is Nothing Then
                    cmdCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = strFrom_SpotlessBranchID
                End If
                If strFrom_SupplierCustNo Is Nothing Then
                    cmdCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = strFrom_SupplierCustNo
                End If
                If strFrom_MincomAxis Is Nothing Then
                    cmdCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = strFrom_MincomAxis
                End If
                If strTo_SpotlessSAPSupplierID Is Nothing Then
                    cmdCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSAPSupplierID
                End If
                If strTo_SpotlessSupplierID Is Nothing Then
                    cmdCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSupplierID
                End If
                If strTo_MincomAxis Is Nothing Then
                    cmdCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = strTo_MincomAxis
                End If
                If strSender_SpotlessBranchID Is Nothing Then
                    cmdCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = strSender_SpotlessBranchID
                End If
                If strSender_MincomAxisTPID Is Nothing Then
                    cmdCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = strSender_MincomAxisTPID
                End If
                If strSender_UserAgent Is Nothing Then
                    cmdCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = strSender_UserAgent
                End If
                ' dtCreated Is Nothing is true when the Nullable has no value; otherwise CType
                ' unwraps it to a plain Date. SQL datetime accepts a narrower range than .NET
                ' Date, so a value such as Date.MinValue is rejected when the command runs and
                ' surfaces through the wrapped exception.
                If dtCreated Is Nothing Then
                    cmdCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = CType(dtCreated, Date)
                End If

                ' The affected-row count that ExecuteNonQuery returns is discarded; success is
                ' judged only by the absence of an exception.
                cmdCommand.ExecuteNonQuery()
            End Using
            ' This line is reached only after ExecuteNonQuery returned, so the returned key
            ' belongs to a row the server accepted. On any failure the generated Guid is dropped
            ' along with the exception.
            Return guidSpotlessOrderID

        Catch e As System.Threading.ThreadAbortException
            ' Catch clauses are tested top-down, so this clause must stay above the general
            ' Exception handler. It rethrows a thread abort unchanged instead of letting it be
            ' wrapped as an ApplicationException.
            Throw

        Catch e As Exception
            ' Every other failure, whether from SqlClient, parameter conversion or the server,
            ' becomes an ApplicationException. Its message puts the method and table name in front
            ' of the original message, and the original is kept as InnerException for callers that
            ' need SqlException details such as the error number.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & e.Message, e)

        End Try

    End Function

    ''' <param name="scConnection">The SqlConnection to be used to update the database</param>
    ''' <param name="intSpotlessID">Value to be inserted to field "SpotlessID"</param>
    ''' <param name="strPayloadID">Value to be inserted to field "PayloadID"</param>
    ''' <param name="intOrderID">Value to be inserted to field "OrderID"</param>
    ''' <param name="strBuyerOrderID">Value to be inserted to field "BuyerOrderID"</param>
    ''' <param name="guidSpotlessOrderID">Value to be inserted to field "SpotlessOrderID"</param>
    ''' <param name="strFrom_SpotlessBranchID">Value to be inserted to field "From_SpotlessBranchID". Can be Nothing.</param>
    ''' <param name="strFrom_SupplierCustNo">Value to be inserted to field "From_SupplierCustNo". Can be Nothing.</param>
    ''' <param name="strFrom_MincomAxis">Value to be inserted to field "From_MincomAxis". Can be Nothing.</param>
    ''' <param name="strTo_SpotlessSAPSupplierID">Value to be inserted to field "To_SpotlessSAPSupplierID". Can be Nothing.</param>
    ''' <param name="strTo_SpotlessSupplierID">Value to be inserted to field "To_SpotlessSupplierID". Can be Nothing.</param>
    ''' <param name="strTo_MincomAxis">Value to be inserted to field "To_MincomAxis". Can be Nothing.</param>
    ''' <param name="strSender_SpotlessBranchID">Value to be inserted to field "Sender_SpotlessBranchID". Can be Nothing.</param>
    ''' <param name="strSender_MincomAxisTPID">Value to be inserted to field "Sender_MincomAxisTPID". Can be Nothing.</param>
    ''' <param name="strSender_UserAgent">Value to be inserted to field "Sender_UserAgent". Can be Nothing.</param>
    ''' <param name="dtCreated">Value to be inserted to field "Created". Can be Nothing.</param>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal intSpotlessID As Integer, _
        ByVal strPayloadID As String, _
        ByVal intOrderID As Integer, _
        ByVal strBuyerOrderID As String, _
        ByVal guidSpotlessOrderID As System.Guid, _
        ByVal strFrom_SpotlessBranchID As String, _
        ByVal strFrom_SupplierCustNo As String, _
        ByVal strFrom_MincomAxis As String, _
        ByVal strTo_SpotlessSAPSupplierID As String, _
        ByVal strTo_SpotlessSupplierID As String, _
        ByVal strTo_MincomAxis As String, _
        ByVal strSender_SpotlessBranchID As String, _
        ByVal strSender_MincomAxisTPID As String, _
        ByVal strSender_UserAgent As String, _
        ByVal dtCreated As Nullable(Of Date))

        Try
            ' The statement text is identical in all five methods, so a change to the column list
            ' must be repeated in each of them to keep them writing the same shape of row.
            Dim strCommand As String = "INSERT INTO [SpotlessProcessedOrders] ([SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]) VALUES (@SpotlessID, @PayloadID, @OrderID, @BuyerOrderID, @SpotlessOrderID, @From_SpotlessBranchID, @From_SupplierCustNo, @From_MincomAxis, @To_SpotlessSAPSupplierID, @To_SpotlessSupplierID, @To_MincomAxis, @Sender_SpotlessBranchID, @Sender_MincomAxisTPID, @Sender_UserAgent, @Created)"

            ' This overload takes no SqlTransaction, so SqlClient will execute it only on a
            ' connection that has no transaction open.
            Using cmdCommand As New SqlCommand(strCommand, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                cmdCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
                cmdCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                cmdCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
                ' The caller's Guid is bound unchanged, so the caller owns key uniqueness here.
                cmdCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                ' The Nothing-to-DBNull mapping matches the first overload; each block's parameter
                ' name must match its placeholder in strCommand.
                If strFrom_SpotlessBranchID Is Nothing Then
                    cmdCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = strFrom_SpotlessBranchID
                End If
                If strFrom_SupplierCustNo Is Nothing Then
                    cmdCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = strFrom_SupplierCustNo
                End If
                If strFrom_MincomAxis Is Nothing Then
                    cmdCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = strFrom_MincomAxis
                End If
                If strTo_SpotlessSAPSupplierID Is Nothing Then
                    cmdCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSAPSupplierID
                End If
                If strTo_SpotlessSupplierID Is Nothing Then
                    cmdCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSupplierID
                End If
                If strTo_MincomAxis Is Nothing Then
                    cmdCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = strTo_MincomAxis
                End If
                If strSender_SpotlessBranchID Is Nothing Then
                    cmdCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = strSender_SpotlessBranchID
                End If
                If strSender_MincomAxisTPID Is Nothing Then
                    cmdCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = strSender_MincomAxisTPID
                End If
                If strSender_UserAgent Is Nothing Then
                    cmdCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = strSender_UserAgent
                End If
                ' A Nullable without a value becomes SQL NULL; a present value is unwrapped with
                ' CType before it is bound as DateTime.
                If dtCreated Is Nothing Then
                    cmdCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = CType(dtCreated, Date)
                End If

                ' Nothing is returned, since the caller already holds the key it passed in.
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException
            ' Kept above the general handler so a thread abort is not wrapped.
            Throw

        Catch e As Exception
            ' Wrapped with the same message shape as the first overload; the original stays as
            ' InnerException.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & e.Message, e)

        End Try

    End Sub

    ''' <param name="scConnection">The SqlConnection to be used to update the database</param>
    ''' <param name="drRow">The Row to be used to insert the data</param>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders)

        Try
            Dim strCommand As String = "INSERT INTO [SpotlessProcessedOrders] ([SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]) VALUES (@SpotlessID, @PayloadID, @OrderID, @BuyerOrderID, @SpotlessOrderID, @From_SpotlessBranchID, @From_SupplierCustNo, @From_MincomAxis, @To_SpotlessSAPSupplierID, @To_SpotlessSupplierID, @To_MincomAxis, @Sender_SpotlessBranchID, @Sender_MincomAxisTPID, @Sender_UserAgent, @Created)"
            Dim guidSpotlessOrderID As New System.Guid
            ' The key is generated before the command is built so the same value can go into the
            ' INSERT and afterwards be written back into the row.
            guidSpotlessOrderID = System.Guid.NewGuid

            Using cmdCommand As New SqlCommand(strCommand, scConnection)
                cmdCommand.CommandTimeout = 15
                ' The key parameter is added first here, unlike in the other methods; this is
                ' harmless because binding is by name.
                cmdCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                ' Each value is read from the row by its field-name constant and bound as it
                ' stands. Unlike the argument-based overloads there is no Nothing-to-DBNull step,
                ' so an empty field reaches the table as NULL only if the row yields DBNull.Value
                ' for it.
                cmdCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow(FieldNameSpotlessID)
                cmdCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
                cmdCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                cmdCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
                cmdCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SpotlessBranchID)
                cmdCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SupplierCustNo)
                cmdCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_MincomAxis)
                cmdCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSAPSupplierID)
                cmdCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSupplierID)
                cmdCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameTo_MincomAxis)
                cmdCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_SpotlessBranchID)
                cmdCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_MincomAxisTPID)
                cmdCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = drRow(FieldNameSender_UserAgent)
                ' Created also goes through unchanged, so a Date outside SQL datetime's range
                ' fails at ExecuteNonQuery, as in the other overloads.
                cmdCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)
                cmdCommand.ExecuteNonQuery()
                drRow(FieldNameSpotlessOrderID) = guidSpotlessOrderID
            End Using
        Catch e As System.Threading.ThreadAbortException
            ' Same ordering rule as the other methods: this clause must come before the general
            ' handler.
            Throw

        Catch e As Exception
            ' The message names InsertAutoKeys, so log entries from this path can be told apart
            ' from the argument-based overloads.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.InsertAutoKeys: Error inserting record to table ""SpotlessProcessedOrders"": " & e.Message, e)

        End Try

    End Sub

    ''' <param name="scConnection">The SqlConnection to be used to update the database</param>
    ''' <param name="drRow">The Row to be used to insert the data</param>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders)

        Try
            Dim strCommand As String = "INSERT INTO [SpotlessProcessedOrders] ([SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]) VALUES (@SpotlessID, @PayloadID, @OrderID, @BuyerOrderID, @SpotlessOrderID, @From_SpotlessBranchID, @From_SupplierCustNo, @From_MincomAxis, @To_SpotlessSAPSupplierID, @To_SpotlessSupplierID, @To_MincomAxis, @Sender_SpotlessBranchID, @Sender_MincomAxisTPID, @Sender_UserAgent, @Created)"

            ' The explicit As SqlCommand does not change behaviour; construction and disposal
            ' match the other methods.
            Using cmdCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow(FieldNameSpotlessID)
                cmdCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
                cmdCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                cmdCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
                cmdCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessOrderID)
                ' As in InsertAutoKeys, the optional fields get no Nothing-to-DBNull mapping; the
                ' row's values are bound as they are.
                cmdCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SpotlessBranchID)
                cmdCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SupplierCustNo)
                cmdCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_MincomAxis)
                cmdCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSAPSupplierID)
                cmdCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSupplierID)
                cmdCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameTo_MincomAxis)
                cmdCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_SpotlessBranchID)
                cmdCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_MincomAxisTPID)
                cmdCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = drRow(FieldNameSender_UserAgent)
                cmdCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)
                ' No write-back follows, because the key already lives in the row.
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch e As System.Threading.ThreadAbortException
            ' A thread abort passes through unchanged, as in the other methods.
            Throw

        Catch e As Exception
            ' Other failures are wrapped the same way, with the original failure kept as
            ' InnerException.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & e.Message, e)

        End Try
    End Sub

    ''' <param name="scConnection">The SqlConnection to be used to update the database</param>
    ''' <param name="stTransaction">The SqlTransaction to be used to update the database</param>
    ''' <param name="intSpotlessID">Value to be inserted to field "SpotlessID"</param>
    ''' <param name="strPayloadID">Value to be inserted to field "PayloadID"</param>
    ''' <param name="intOrderID">Value to be inserted to field "OrderID"</param>
    ''' <param name="strBuyerOrderID">Value to be inserted to field "BuyerOrderID"</param>
    ''' <param name="strFrom_SpotlessBranchID">Value to be inserted to field "From_SpotlessBranchID". Can be Nothing.</param>
    ''' <param name="strFrom_SupplierCustNo">Value to be inserted to field "From_SupplierCustNo". Can be Nothing.</param>
    ''' <param name="strFrom_MincomAxis">Value to be inserted to field "From_MincomAxis". Can be Nothing.</param>
    ''' <param name="strTo_SpotlessSAPSupplierID">Value to be inserted to field "To_SpotlessSAPSupplierID". Can be Nothing.</param>
    ''' <param name="strTo_SpotlessSupplierID">Value to be inserted to field "To_SpotlessSupplierID". Can be Nothing.</param>
    ''' <param name="strTo_MincomAxis">Value to be inserted to field "To_MincomAxis". Can be Nothing.</param>
    ''' <param name="strSender_SpotlessBranchID">Value to be inserted to field "Sender_SpotlessBranchID". Can be Nothing.</param>
    ''' <param name="strSender_MincomAxisTPID">Value to be inserted to field "Sender_MincomAxisTPID". Can be Nothing.</param>
    ''' <param name="strSender_UserAgent">Value to be inserted to field "Sender_UserAgent". Can be Nothing.</param>
    ''' <param name="dtCreated">Value to be inserted to field "Created". Can be Nothing.</param>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intSpotlessID As Integer, _
        ByVal strPayloadID As String, _
        ByVal intOrderID As Integer, _
        ByVal strBuyerOrderID As String, _
        ByVal strFrom_SpotlessBranchID As String, _
        ByVal strFrom_SupplierCustNo As String, _
        ByVal strFrom_MincomAxis As String, _
        ByVal strTo_SpotlessSAPSupplierID As String, _
        ByVal strTo_SpotlessSupplierID As String, _
        ByVal strTo_MincomAxis As String, _
        ByVal strSender_SpotlessBranchID As String, _
        ByVal strSender_MincomAxisTPID As String, _
        ByVal strSender_UserAgent As String, _
        ByVal dtCreated As Nullable(Of Date)) As System.Guid

        ' Key-generating insert like the first Function, but run inside the caller's
        ' SqlTransaction. SqlClient requires the command's transaction to be the one currently
        ' open on the connection, so stTransaction must belong to scConnection. The row becomes
        ' permanent only when the caller commits; this method never commits or rolls back.
        Try
            Dim strCommand As String = "INSERT INTO [SpotlessProcessedOrders] ([SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]) VALUES (@SpotlessID, @PayloadID, @OrderID, @BuyerOrderID, @SpotlessOrderID, @From_SpotlessBranchID, @From_SupplierCustNo, @From_MincomAxis, @To_SpotlessSAPSupplierID, @To_SpotlessSupplierID, @To_MincomAxis, @Sender_SpotlessBranchID, @Sender_MincomAxisTPID, @Sender_UserAgent, @Created)"
            Dim guidSpotlessOrderID As New System.Guid
            ' A new Guid is made on each call, as in the non-transactional overload, so repeated
            ' calls inside one transaction still yield distinct keys.
            guidSpotlessOrderID = System.Guid.NewGuid

            ' Passing stTransaction to the constructor sets the command's Transaction property.
            ' That is what lets the command run on a connection with an open transaction; without
            ' it SqlClient refuses to execute.
            Using cmdCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' Same 15 second limit; a timeout here raises an exception but leaves the decision
                ' to roll back with the caller.
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                cmdCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
                cmdCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                cmdCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
                cmdCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                ' Same Nothing-to-DBNull mapping as the other argument-based overloads; an empty
                ' string is stored as an empty string, not NULL.
                If strFrom_SpotlessBranchID Is Nothing Then
                    cmdCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = strFrom_SpotlessBranchID
                End If
                If strFrom_SupplierCustNo Is Nothing Then
                    cmdCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = strFrom_SupplierCustNo
                End If
                If strFrom_MincomAxis Is Nothing Then
                    cmdCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = strFrom_MincomAxis
                End If
                If strTo_SpotlessSAPSupplierID Is Nothing Then
                    cmdCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSAPSupplierID
                End If
                If strTo_SpotlessSupplierID Is Nothing Then
                    cmdCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSupplierID
                End If
                If strTo_MincomAxis Is Nothing Then
                    cmdCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = strTo_MincomAxis
                End If
                If strSender_SpotlessBranchID Is Nothing Then
                    cmdCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = strSender_SpotlessBranchID
                End If
                If strSender_MincomAxisTPID Is Nothing Then
                    cmdCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = strSender_MincomAxisTPID
                End If
                If strSender_UserAgent Is Nothing Then
                    cmdCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = strSender_UserAgent
                End If
                ' A Nullable with no value becomes NULL; a present value is unwrapped to Date and
                ' must fit SQL datetime's range.
                If dtCreated Is Nothing Then
                    cmdCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = CType(dtCreated, Date)
                End If

                ' The insert runs within the transaction, and SQL Server holds its locks until the
                ' caller commits or rolls back.
                cmdCommand.ExecuteNonQuery()
            End Using
            ' The returned key identifies a row that is settled only when the transaction ends. If
            ' the caller rolls back, the Guid no longer refers to anything in the table.
            Return guidSpotlessOrderID

        Catch e As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped; the transaction's outcome is still the
            ' caller's to decide.
            Throw

        Catch e As Exception
            ' Other failures are wrapped as in the first overload. The caller usually rolls back
            ' stTransaction on receiving this exception, since this method does not.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & e.Message, e)

        End Try

    End Function

#End Region

End Class
