Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region "Field Names"

#End Region '/ Field Names

    ''' <summary>
    ''' Update a record that exists in the [SpotlessProcessedOrders] table.
    ''' </summary>
    Friend Shared Sub Update(guidSpotlessOrderID As Guid, ParamArray aspParams() As SqlParameter)
        Dim strCommandText As String
        ' Holds one "[Column] = @Column" fragment per supplied parameter, in the order the caller
        ' passed them, and these are joined with ", " to form the SET clause. With no parameters
        ' the list stays empty and the statement reads "SET  WHERE", so the server's syntax error
        ' comes back wrapped by the general handler.
        Dim asComponents As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' Check that the parameter name begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The check runs before any connection is opened, so a badly named parameter
                    ' costs no database round trip, and the loop stops at the first offender.
                    ' TrimStart below removes every leading '@', so "@@OrderID" would map to the
                    ' column [OrderID].
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the update statement components (column name = param name)
                asComponents.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Create the command text with the update components
            strCommandText = "UPDATE [SpotlessProcessedOrders] SET " & String.Join(", ", asComponents.ToArray()) & " WHERE [SpotlessOrderID] = @SpotlessOrderID"

            ' Open a new connection with the connection string in modGlobals
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Open the connection
                scConnection.Open()

                ' Set up the command objects, define parameters, and execute
                Using scmCommand As New SqlCommand(strCommandText, scConnection)
                    ' CommandTimeout is measured in seconds. 15 is half of the SqlCommand default
                    ' of 30, so a blocked or slow update gives up sooner, and the resulting
                    ' timeout error is wrapped by the general handler. Each overload in this class
                    ' uses the same value.
                    scmCommand.CommandTimeout = 15
                    ' Define the Where Parameter(s)
                    scmCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                    ' Define the Variable Parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    ' Execute the command
                    scmCommand.ExecuteNonQuery()
                End Using
                ' Close the connection
                scConnection.Close()
            End Using
        Catch threadAbortEx As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown untouched, so an aborting thread sees the
            ' original exception rather than the ApplicationException wrapper built by the next
            ' handler.
            Throw
        Catch ex As Exception
            ' Every other failure (opening the connection, a timeout, a SQL error or a bad
            ' parameter name) becomes an ApplicationException. Its message carries the method
            ' name, the table and the original message, and the original exception is kept as
            ' InnerException. Callers that catch SqlException will not see one at the top level.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: " & _
             "Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a record that exists in the [SpotlessProcessedOrders] table.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, intSpotlessID As Integer, strPayloadID As String, intOrderID As Integer, strBuyerOrderID As String, guidSpotlessOrderID As Guid, strFrom_SpotlessBranchID As String, strFrom_SupplierCustNo As String, strFrom_MincomAxis As String, strTo_SpotlessSAPSupplierID As String, strTo_SpotlessSupplierID As String, strTo_MincomAxis As String, strSender_SpotlessBranchID As String, strSender_MincomAxisTPID As String, strSender_UserAgent As String, dtCreated As Date?)
        Try
            ' Create the command text
            Dim strCommandText As String = "UPDATE [SpotlessProcessedOrders] SET [SpotlessID] = @SpotlessID, [PayloadID] = @PayloadID, [OrderID] = @OrderID, [BuyerOrderID] = @BuyerOrderID, [From_SpotlessBranchID] = @From_SpotlessBranchID, [From_SupplierCustNo] = @From_SupplierCustNo, [From_MincomAxis] = @From_MincomAxis, [To_SpotlessSAPSupplierID] = @To_SpotlessSAPSupplierID, [To_SpotlessSupplierID] = @To_SpotlessSupplierID, [To_MincomAxis] = @To_MincomAxis, [Sender_SpotlessBranchID] = @Sender_SpotlessBranchID, [Sender_MincomAxisTPID] = @Sender_MincomAxisTPID, [Sender_UserAgent] = @Sender_UserAgent, [Created] = @Created WHERE [SpotlessOrderID] = @SpotlessOrderID"

            ' Set up the command objects, define parameters, and execute
            Using scmCommand As New SqlCommand(strCommandText, scConnection)
                ' Uses the same 15-second timeout as the self-connecting overload. If the caller's
                ' connection has a pending local transaction, SqlClient refuses a command whose
                ' Transaction is not set, so this overload cannot take part in it; the transaction
                ' overloads exist for that case.
                scmCommand.CommandTimeout = 15
                ' Define the Where Parameter(s)
                scmCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                ' Define the Variable Parameters
                scmCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                ' PayloadID and BuyerOrderID are sent as non-Unicode VarChar, whereas the From_,
                ' To_ and Sender_ strings are sent as NVarChar. Unlike those, a Nothing here is
                ' assigned as it is rather than converted to DBNull.Value. No Size is set, so
                ' SqlClient infers it from the length of the value.
                scmCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
                scmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                scmCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
                ' Each optional string follows the same pattern down to Sender_UserAgent: Nothing
                ' becomes DBNull.Value and the column is set to NULL. An empty string "" is not
                ' Nothing, so it is stored as an empty value rather than NULL.
                If strFrom_SpotlessBranchID Is Nothing Then
                    scmCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = strFrom_SpotlessBranchID
                End If
                If strFrom_SupplierCustNo Is Nothing Then
                    scmCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = strFrom_SupplierCustNo
                End If
                If strFrom_MincomAxis Is Nothing Then
                    scmCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = strFrom_MincomAxis
                End If
                If strTo_SpotlessSAPSupplierID Is Nothing Then
                    scmCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSAPSupplierID
                End If
                If strTo_SpotlessSupplierID Is Nothing Then
                    scmCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSupplierID
                End If
                ' The To_ columns follow the From_ columns in the same order as the SET clause.
                ' Parameters are matched to placeholders by name, so this order matters only for
                ' reading the code, not for the SQL.
                If strTo_MincomAxis Is Nothing Then
                    scmCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = strTo_MincomAxis
                End If
                If strSender_SpotlessBranchID Is Nothing Then
                    scmCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = strSender_SpotlessBranchID
                End If
                If strSender_MincomAxisTPID Is Nothing Then
                    scmCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = strSender_MincomAxisTPID
                End If
                ' Sender_UserAgent is the last string column. Only Created follows it, and that is
                ' the one nullable value here that is not a string.
                If strSender_UserAgent Is Nothing Then
                    scmCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = strSender_UserAgent
                End If
                ' Created is a nullable Date. No value gives NULL; otherwise the boxed Date is
                ' sent as SQL DateTime. That type stores time only to about 3 milliseconds and
                ' cannot hold values below its minimum, such as Date.MinValue. Such a value fails
                ' at execution and is wrapped by the general handler.
                If Not dtCreated.HasValue Then
                    scmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
                End If
                ' Execute the command
                scmCommand.ExecuteNonQuery()
            End Using
        Catch threadAbortEx As System.Threading.ThreadAbortException
            ' As in the first overload, a thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Every overload produces the same wrapper text, so the message does not say which
            ' overload failed; the inner exception and its stack trace do.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: " & _
             "Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a record that exists in the [SpotlessProcessedOrders] table.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders)
        ' Works like the typed connection overload but reads all fifteen values from a row object
        ' through its Item indexer and the class's FieldName constants. No Nothing-to-DBNull
        ' mapping is done here. Whatever Item returns is assigned directly and converted by
        ' SqlClient to the declared SqlDbType, so a value of an unsuitable type fails at execution
        ' and is wrapped.
        Try
            ' Create the command text
            Dim strCommandText As String = "UPDATE [SpotlessProcessedOrders] SET [SpotlessID] = @SpotlessID, [PayloadID] = @PayloadID, [OrderID] = @OrderID, [BuyerOrderID] = @BuyerOrderID, [From_SpotlessBranchID] = @From_SpotlessBranchID, [From_SupplierCustNo] = @From_SupplierCustNo, [From_MincomAxis] = @From_MincomAxis, [To_SpotlessSAPSupplierID] = @To_SpotlessSAPSupplierID, [To_SpotlessSupplierID] = @To_SpotlessSupplierID, [To_MincomAxis] = @To_MincomAxis, [Sender_SpotlessBranchID] = @Sender_SpotlessBranchID, [Sender_MincomAxisTPID] = @Sender_MincomAxisTPID, [Sender_UserAgent] = @Sender_UserAgent, [Created] = @Created WHERE [SpotlessOrderID] = @SpotlessOrderID"

            ' Set up the command objects, define parameters, and execute
            Using scmCommand As New SqlCommand(strCommandText, scConnection)
                scmCommand.CommandTimeout = 15
                ' Define the Where Parameter(s)
                scmCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessOrderID)
                ' Define the Variable Parameters
                scmCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow.Item(FieldNameSpotlessID)
                ' The declared types match the typed overload: VarChar for PayloadID and
                ' BuyerOrderID, Int for the two integer columns, NVarChar for the other strings
                ' and DateTime for Created. Both overloads therefore send the same SQL types for
                ' the same columns.
                scmCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow.Item(FieldNamePayloadID)
                scmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                scmCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow.Item(FieldNameBuyerOrderID)
                scmCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_SpotlessBranchID)
                scmCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_SupplierCustNo)
                scmCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_MincomAxis)
                scmCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_SpotlessSAPSupplierID)
                scmCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_SpotlessSupplierID)
                scmCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_MincomAxis)
                scmCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_SpotlessBranchID)
                scmCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_MincomAxisTPID)
                scmCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_UserAgent)
                ' The range and precision limits of SQL DateTime described for the typed overload
                ' apply equally to the value read from the row.
                scmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
                ' Execute the command
                scmCommand.ExecuteNonQuery()
            End Using
        Catch threadAbortEx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch ex As Exception
            ' Other errors, including a failure to read a field from the row, come back wrapped
            ' with the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: " & _
             "Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a record that exists in the [SpotlessProcessedOrders] table.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, guidSpotlessOrderID As Guid, ParamArray aspParams() As SqlParameter)
        ' Performs the same partial update as the first overload, but on the caller's connection,
        ' which must already be open. Nothing here opens, closes or disposes that connection, so
        ' the caller keeps ownership and can run several updates on it.
        Dim strCommandText As String
        ' Collects the SET fragments exactly as in the first overload. An empty parameter list
        ' again produces a statement the server rejects.
        Dim asComponents As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' Check that the parameter name begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is raised inside the Try, so it reaches the caller wrapped in a second
                    ' ApplicationException. At that point no SQL has been sent.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the update statement components (column name = param name)
                asComponents.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Create the command text with the update components
            strCommandText = "UPDATE [SpotlessProcessedOrders] SET " & String.Join(", ", asComponents.ToArray()) & " WHERE [SpotlessOrderID] = @SpotlessOrderID"

            ' Set up the command objects, define parameters, and execute
            Using scmCommand As New SqlCommand(strCommandText, scConnection)
                ' The caller's SqlParameter objects are added to this command's collection.
                ' SqlClient lets a parameter belong to only one collection at a time, so passing
                ' the same instances again in a later call raises an ArgumentException, which is
                ' wrapped. Build fresh parameters for each call.
                scmCommand.CommandTimeout = 15
                ' Define the Where Parameter(s)
                scmCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                ' Define the Variable Parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Execute the command
                scmCommand.ExecuteNonQuery()
            End Using
        Catch threadAbortEx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as is.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the same message as the other overloads.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: " & _
             "Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a record that exists in the [SpotlessProcessedOrders] table.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intSpotlessID As Integer, strPayloadID As String, intOrderID As Integer, strBuyerOrderID As String, guidSpotlessOrderID As Guid, strFrom_SpotlessBranchID As String, strFrom_SupplierCustNo As String, strFrom_MincomAxis As String, strTo_SpotlessSAPSupplierID As String, strTo_SpotlessSupplierID As String, strTo_MincomAxis As String, strSender_SpotlessBranchID As String, strSender_MincomAxisTPID As String, strSender_UserAgent As String, dtCreated As Date?)
        ' Writes the full set of typed values with the command enlisted in stTransaction, so the
        ' update becomes permanent only when the caller commits and is undone on rollback. The
        ' transaction must belong to scConnection and still be active, or SqlClient rejects the
        ' command. This method never commits or rolls back; on failure it only rethrows, leaving
        ' that decision to the caller.
        Try
            ' Create the command text
            Dim strCommandText As String = "UPDATE [SpotlessProcessedOrders] SET [SpotlessID] = @SpotlessID, [PayloadID] = @PayloadID, [OrderID] = @OrderID, [BuyerOrderID] = @BuyerOrderID, [From_SpotlessBranchID] = @From_SpotlessBranchID, [From_SupplierCustNo] = @From_SupplierCustNo, [From_MincomAxis] = @From_MincomAxis, [To_SpotlessSAPSupplierID] = @To_SpotlessSAPSupplierID, [To_SpotlessSupplierID] = @To_SpotlessSupplierID, [To_MincomAxis] = @To_MincomAxis, [Sender_SpotlessBranchID] = @Sender_SpotlessBranchID, [Sender_MincomAxisTPID] = @Sender_MincomAxisTPID, [Sender_UserAgent] = @Sender_UserAgent, [Created] = @Created WHERE [SpotlessOrderID] = @SpotlessOrderID"

            ' Set up the command objects, define parameters, and execute
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                ' A timeout here ends the command but not the transaction. The transaction stays
                ' with the caller, which should roll it back after catching the wrapped error.
                scmCommand.CommandTimeout = 15
                ' Define the Where Parameter(s)
                scmCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                ' Define the Variable Parameters
                scmCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                ' As in the non-transaction typed overload, these VarChar values are sent without
                ' a Nothing-to-DBNull conversion, while the NVarChar columns below get one.
                scmCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
                scmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                scmCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
                ' The same Nothing-to-NULL mapping applies to each optional string, so omitted
                ' values clear their columns within the transaction.
                If strFrom_SpotlessBranchID Is Nothing Then
                    scmCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = strFrom_SpotlessBranchID
                End If
                If strFrom_SupplierCustNo Is Nothing Then
                    scmCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = strFrom_SupplierCustNo
                End If
                If strFrom_MincomAxis Is Nothing Then
                    scmCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = strFrom_MincomAxis
                End If
                If strTo_SpotlessSAPSupplierID Is Nothing Then
                    scmCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSAPSupplierID
                End If
                If strTo_SpotlessSupplierID Is Nothing Then
                    scmCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSupplierID
                End If
                If strTo_MincomAxis Is Nothing Then
                    scmCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = strTo_MincomAxis
                End If
                If strSender_SpotlessBranchID Is Nothing Then
                    scmCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = strSender_SpotlessBranchID
                End If
                If strSender_MincomAxisTPID Is Nothing Then
                    scmCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = strSender_MincomAxisTPID
                End If
                If strSender_UserAgent Is Nothing Then
                    scmCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = strSender_UserAgent
                End If
                ' Created becomes NULL when it has no value; otherwise it is subject to the same
                ' SQL DateTime range and precision as in the other typed overload.
                If Not dtCreated.HasValue Then
                    scmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
                End If
                ' Execute the command
                scmCommand.ExecuteNonQuery()
            End Using
        Catch threadAbortEx As System.Threading.ThreadAbortException
            ' A thread abort passes through untouched.
            Throw
        Catch ex As Exception
            ' The wrapped error leaves stTransaction open; this handler does not roll it back.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: " & _
             "Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a record that exists in the [SpotlessProcessedOrders] table.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders)
        ' Combines the row-driven overload with transaction enlistment. All fifteen values come
        ' from the row object, and the update commits or rolls back with stTransaction. The caller
        ' must supply an open connection and a transaction started on it.
        Try
            ' Create the command text
            Dim strCommandText As String = "UPDATE [SpotlessProcessedOrders] SET [SpotlessID] = @SpotlessID, [PayloadID] = @PayloadID, [OrderID] = @OrderID, [BuyerOrderID] = @BuyerOrderID, [From_SpotlessBranchID] = @From_SpotlessBranchID, [From_SupplierCustNo] = @From_SupplierCustNo, [From_MincomAxis] = @From_MincomAxis, [To_SpotlessSAPSupplierID] = @To_SpotlessSAPSupplierID, [To_SpotlessSupplierID] = @To_SpotlessSupplierID, [To_MincomAxis] = @To_MincomAxis, [Sender_SpotlessBranchID] = @Sender_SpotlessBranchID, [Sender_MincomAxisTPID] = @Sender_MincomAxisTPID, [Sender_UserAgent] = @Sender_UserAgent, [Created] = @Created WHERE [SpotlessOrderID] = @SpotlessOrderID"

            ' Set up the command objects, define parameters, and execute
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Define the Where Parameter(s)
                scmCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessOrderID)
                ' Define the Variable Parameters
                scmCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow.Item(FieldNameSpotlessID)
                ' The SqlDbType choices match the other row overload. Values are passed as Item
                ' returns them, with no conversion here.
                scmCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow.Item(FieldNamePayloadID)
                scmCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                scmCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow.Item(FieldNameBuyerOrderID)
                scmCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_SpotlessBranchID)
                scmCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_SupplierCustNo)
                scmCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_MincomAxis)
                scmCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_SpotlessSAPSupplierID)
                scmCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_SpotlessSupplierID)
                scmCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_MincomAxis)
                scmCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_SpotlessBranchID)
                scmCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_MincomAxisTPID)
                scmCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_UserAgent)
                ' Created from the row is sent as SQL DateTime, with that type's range and
                ' precision limits.
                scmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
                ' Execute the command
                scmCommand.ExecuteNonQuery()
            End Using
        Catch threadAbortEx As System.Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped, and the transaction is left for the caller to end.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: " & _
             "Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a record that exists in the [SpotlessProcessedOrders] table.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, guidSpotlessOrderID As Guid, ParamArray aspParams() As SqlParameter)
        ' Performs the partial update inside the caller's transaction on the caller's open
        ' connection. Only the named columns change, and the change is kept or discarded with
        ' stTransaction. The same rules as the other partial-update overloads apply: each name
        ' needs a leading '@' and must match a column, and at least one parameter is needed for
        ' valid SQL.
        Dim strCommandText As String
        Dim asComponents As New List(Of String)
        Try
            ' Builds one "[Column] = @Column" fragment per parameter, in the order given.
            For Each spParam As SqlParameter In aspParams
                ' Check that the parameter name begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Because this is thrown before any SQL runs, the caller's transaction has
                    ' seen no change from this call when the wrapped error arrives.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the update statement components (column name = param name)
                asComponents.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Create the command text with the update components
            strCommandText = "UPDATE [SpotlessProcessedOrders] SET " & String.Join(", ", asComponents.ToArray()) & " WHERE [SpotlessOrderID] = @SpotlessOrderID"

            ' Set up the command objects, define parameters, and execute
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                ' The 15-second limit also applies inside the transaction. A timeout leaves the
                ' transaction open, and the parameter instances stay attached to this command's
                ' collection.
                scmCommand.CommandTimeout = 15
                ' Define the Where Parameter(s)
                scmCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                ' Define the Variable Parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Execute the command
                scmCommand.ExecuteNonQuery()
            End Using
        Catch threadAbortEx As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch ex As Exception
            ' Every other error is wrapped with the method and table name, and the original is
            ' kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: " & _
             "Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

End Class
