Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region "Field names"

#End Region

#Region "Insert method"

    ''' <summary>
    ''' Inserts one row from explicit arguments, using guidSpotlessOrderID as supplied. scConnection
    ''' must already be open, and stTransaction must be the transaction currently running on that
    ''' connection, or Nothing when there is none. SqlCommand refuses to execute on a connection
    ''' with a pending local transaction unless the command is given that transaction. Nothing is
    ''' committed here, so the row becomes durable only when the caller commits stTransaction and is
    ''' gone if the caller rolls back.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intSpotlessID As Integer, _
                             ByVal strPayloadID As String, _
                             ByVal intOrderID As Integer, _
                             ByVal strBuyerOrderID As String, _
                             ByVal guidSpotlessOrderID As Guid, _
                             ByVal strFrom_SpotlessBranchID As String, _
                             ByVal strFrom_SupplierCustNo As String, _
                             ByVal strFrom_MincomAxis As String, _
                             ByVal strTo_SpotlessSAPSupplierID As String, _
                             ByVal strTo_SpotlessSupplierID As String, _
                             ByVal strTo_MincomAxis As String, _
                             ByVal strSender_SpotlessBranchID As String, _
                             ByVal strSender_MincomAxisTPID As String, _
                             ByVal strSender_UserAgent As String, _
                             ByVal dtCreated As DateTime?)

        'DeveloperNote: Explicit transaction used to allow for transction
        '               inheritance from outer scope, otherwise each 
        '               transaction would need to be stored until the 
        '               end of the outer scope transaction (not good 
        '               in DAL situations).

        Const strSqlStatement As String = "INSERT INTO [SpotlessProcessedOrders] " & _
                                            "([SpotlessID], " & _
                                            "[PayloadID], " & _
                                            "[OrderID], " & _
                                            "[BuyerOrderID], " & _
                                            "[SpotlessOrderID], " & _
                                            "[From_SpotlessBranchID], " & _
                                            "[From_SupplierCustNo], " & _
                                            "[From_MincomAxis], " & _
                                            "[To_SpotlessSAPSupplierID], " & _
                                            "[To_SpotlessSupplierID], " & _
                                            "[To_MincomAxis], " & _
                                            "[Sender_SpotlessBranchID], " & _
                                            "[Sender_MincomAxisTPID], " & _
                                            "[Sender_UserAgent], " & _
                                            "[Created]) " & _
                                            "VALUES " & _
                                            "(@SpotlessID, " & _
                                            "@PayloadID, " & _
                                            "@OrderID, " & _
                                            "@BuyerOrderID, " & _
                                            "@SpotlessOrderID, " & _
                                            "@From_SpotlessBranchID, " & _
                                            "@From_SupplierCustNo, " & _
                                            "@From_MincomAxis, " & _
                                            "@To_SpotlessSAPSupplierID, " & _
                                            "@To_SpotlessSupplierID, " & _
                                            "@To_MincomAxis, " & _
                                            "@Sender_SpotlessBranchID, " & _
                                            "@Sender_MincomAxisTPID, " & _
                                            "@Sender_UserAgent, " & _
                                            "@Created)"

        ' The Try covers everything from building the command to executing it, so any SqlClient
        ' error reaches the caller as a single ApplicationException type; see the catch clauses
        ' below.
        Try
            ' Passing stTransaction to the constructor enlists the command in the caller's
            ' transaction. The Using block disposes the command even when ExecuteNonQuery throws,
            ' while the connection stays open for the caller.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)

                ' CommandTimeout is in seconds. A statement that runs or waits longer than 15
                ' seconds raises a SqlException, which is wrapped below.
                scCommand.CommandTimeout = 15

                'Setup the parameters. Also need to check for DBNull situations (possible parameters which allow nulls).
                scCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                ' PayloadID and BuyerOrderID get no Nothing check, unlike the optional columns
                ' further down. SqlClient treats a parameter whose Value is Nothing as not
                ' supplied, so passing Nothing here makes the statement fail with the wrapped
                ' ApplicationException instead of storing NULL. VarChar sends the text as
                ' non-Unicode, so characters outside the column's code page may not be stored as
                ' given.
                scCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                scCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
                ' The caller chooses the key and no duplicate check is made here; whether a
                ' repeated GUID is rejected depends on the table's own constraints.
                scCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                ' Each optional text column follows the same pattern: only a Nothing reference
                ' becomes DBNull.Value and so NULL in the table. The test is a reference check, so
                ' an empty string is not Nothing. For example, strFrom_SpotlessBranchID = Nothing
                ' stores NULL, while "" stores a zero-length string.
                If strFrom_SpotlessBranchID Is Nothing Then
                    scCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    ' NVarChar carries the text as Unicode. No size is set, so SqlClient sizes the
                    ' parameter from the string, and any length limit is enforced by the column
                    ' when the statement runs.
                    scCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = strFrom_SpotlessBranchID
                End If
                If strFrom_SupplierCustNo Is Nothing Then
                    scCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = strFrom_SupplierCustNo
                End If
                If strFrom_MincomAxis Is Nothing Then
                    scCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = strFrom_MincomAxis
                End If
                If strTo_SpotlessSAPSupplierID Is Nothing Then
                    scCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSAPSupplierID
                End If
                If strTo_SpotlessSupplierID Is Nothing Then
                    scCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSupplierID
                End If
                If strTo_MincomAxis Is Nothing Then
                    scCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = strTo_MincomAxis
                End If
                If strSender_SpotlessBranchID Is Nothing Then
                    scCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = strSender_SpotlessBranchID
                End If
                If strSender_MincomAxisTPID Is Nothing Then
                    scCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = strSender_MincomAxisTPID
                End If
                If strSender_UserAgent Is Nothing Then
                    scCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = strSender_UserAgent
                End If
                ' The Nullable DateTime is the only optional value that is not a string; an empty
                ' Nullable becomes NULL in [Created].
                If Not dtCreated.HasValue Then
                    scCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    ' Assigning a Nullable that has a value boxes the underlying DateTime.
                    ' SqlDbType.DateTime covers only 1753-01-01 through 9999-12-31, so a value
                    ' such as DateTime.MinValue (year 1) fails when the command executes and is
                    ' reported through the ApplicationException below.
                    scCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
                End If

                'Insert the record.
                scCommand.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched before the general handler can wrap it. This
            ' clause must stay ahead of Catch ex As Exception, because catch clauses are tried in
            ' order and the general one would otherwise take it.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the method and table names placed before the
            ' original message, and the original exception stays available as InnerException. This
            ' includes SqlException, timeouts and the missing-parameter error described above.
            ' This method never rolls back stTransaction; that decision stays with the caller.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)

        'DeveloperNote: Explicit transaction used to allow for transction
        '               inheritance from outer scope, otherwise each 
        '               transaction would need to be stored until the 
        '               end of the outer scope transaction (not good 
        '               in DAL situations).

        Const strSqlStatement As String = "INSERT INTO [SpotlessProcessedOrders] " & _
                                            "([SpotlessID], " & _
                                            "[PayloadID], " & _
                                            "[OrderID], " & _
                                            "[BuyerOrderID], " & _
                                            "[SpotlessOrderID], " & _
                                            "[From_SpotlessBranchID], " & _
                                            "[From_SupplierCustNo], " & _
                                            "[From_MincomAxis], " & _
                                            "[To_SpotlessSAPSupplierID], " & _
                                            "[To_SpotlessSupplierID], " & _
                                            "[To_MincomAxis], " & _
                                            "[Sender_SpotlessBranchID], " & _
                                            "[Sender_MincomAxisTPID], " & _
                                            "[Sender_UserAgent], " & _
                                            "[Created]) " & _
                                            "VALUES " & _
                                            "(@SpotlessID, " & _
                                            "@PayloadID, " & _
                                            "@OrderID, " & _
                                            "@BuyerOrderID, " & _
                                            "@SpotlessOrderID, " & _
                                            "@From_SpotlessBranchID, " & _
                                            "@From_SupplierCustNo, " & _
                                            "@From_MincomAxis, " & _
                                            "@To_SpotlessSAPSupplierID, " & _
                                            "@To_SpotlessSupplierID, " & _
                                            "@To_MincomAxis, " & _
                                            "@Sender_SpotlessBranchID, " & _
                                            "@Sender_MincomAxisTPID, " & _
                                            "@Sender_UserAgent, " & _
                                            "@Created)"

        Try
            ' The key is created on the client before the command is built. That way the same
            ' value can be sent to the server and later written to drRow without reading anything
            ' back from the database.
            Dim guidSpotlessOrderID As Guid = Guid.NewGuid
            ' The command enlists in the caller's transaction exactly as in Insert; only the
            ' command is disposed, not the connection.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)

                ' Uses the same 15-second limit, in seconds, as every statement in this class.
                scCommand.CommandTimeout = 15

                'Setup the parameters. Also need to check for DBNull situations (possible parameters which allow nulls).
                scCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                scCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow(FieldNameSpotlessID)
                ' PayloadID and BuyerOrderID go out as VarChar here too, so the non-Unicode note
                ' on Insert applies.
                scCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                scCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
                scCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SpotlessBranchID)
                scCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SupplierCustNo)
                scCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_MincomAxis)
                scCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSAPSupplierID)
                scCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSupplierID)
                scCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameTo_MincomAxis)
                scCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_SpotlessBranchID)
                scCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_MincomAxisTPID)
                scCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = drRow(FieldNameSender_UserAgent)
                ' [Created] receives the row's value unchanged, so any DateTime it holds must fall
                ' within the SqlDbType.DateTime range described on Insert.
                scCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)

                'Insert the record.
                scCommand.ExecuteNonQuery()

                'Now apply the new key to the clsRalbetoDrSpotlessProcessedOrders object.
                drRow(FieldNameSpotlessOrderID) = guidSpotlessOrderID

            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Same ordering rule as in Insert: the thread-abort clause must come before the
            ' general handler.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.InsertAutoKeys: Error inserting record to table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)

        'DeveloperNote: Explicit transaction used to allow for transction
        '               inheritance from outer scope, otherwise each 
        '               transaction would need to be stored until the 
        '               end of the outer scope transaction (not good 
        '               in DAL situations).

        Const strSqlStatement As String = "INSERT INTO [SpotlessProcessedOrders] " & _
                                            "([SpotlessID], " & _
                                            "[PayloadID], " & _
                                            "[OrderID], " & _
                                            "[BuyerOrderID], " & _
                                            "[SpotlessOrderID], " & _
                                            "[From_SpotlessBranchID], " & _
                                            "[From_SupplierCustNo], " & _
                                            "[From_MincomAxis], " & _
                                            "[To_SpotlessSAPSupplierID], " & _
                                            "[To_SpotlessSupplierID], " & _
                                            "[To_MincomAxis], " & _
                                            "[Sender_SpotlessBranchID], " & _
                                            "[Sender_MincomAxisTPID], " & _
                                            "[Sender_UserAgent], " & _
                                            "[Created]) " & _
                                            "VALUES " & _
                                            "(@SpotlessID, " & _
                                            "@PayloadID, " & _
                                            "@OrderID, " & _
                                            "@BuyerOrderID, " & _
                                            "@SpotlessOrderID, " & _
                                            "@From_SpotlessBranchID, " & _
                                            "@From_SupplierCustNo, " & _
                                            "@From_MincomAxis, " & _
                                            "@To_SpotlessSAPSupplierID, " & _
                                            "@To_SpotlessSupplierID, " & _
                                            "@To_MincomAxis, " & _
                                            "@Sender_SpotlessBranchID, " & _
                                            "@Sender_MincomAxisTPID, " & _
                                            "@Sender_UserAgent, " & _
                                            "@Created)"

        Try
            ' The command enlists in stTransaction the same way as in Insert, and only the command
            ' is disposed here.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                'Setup the parameters. Also need to check for DBNull situations (possible parameters which allow nulls).
                scCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow(FieldNameSpotlessID)
                ' Row values go to the parameters unchanged, without the Nothing checks of the
                ' argument-based Insert.
                scCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                scCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
                ' The key is read from the row rather than generated. Its value is sent unchanged,
                ' so the GUID in drRow becomes the identifier later used by Update.
                scCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessOrderID)
                scCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SpotlessBranchID)
                scCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SupplierCustNo)
                scCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_MincomAxis)
                scCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSAPSupplierID)
                scCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSupplierID)
                scCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameTo_MincomAxis)
                scCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_SpotlessBranchID)
                scCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_MincomAxisTPID)
                scCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = drRow(FieldNameSender_UserAgent)
                scCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)

                'Insert the record.
                scCommand.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message prefix reads clsRalbetoDbSpotlessProcessedOrders.Insert; the stack trace
            ' of the thrown ApplicationException shows InsertManualKeys as its source.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Update methods"

    Friend Shared Sub Update(ByVal intSpotlessID As Integer, _
                             ByVal strPayloadID As String, _
                             ByVal intOrderID As Integer, _
                             ByVal strBuyerOrderID As String, _
                             ByVal guidSpotlessOrderID As Guid, _
                             ByVal strFrom_SpotlessBranchID As String, _
                             ByVal strFrom_SupplierCustNo As String, _
                             ByVal strFrom_MincomAxis As String, _
                             ByVal strTo_SpotlessSAPSupplierID As String, _
                             ByVal strTo_SpotlessSupplierID As String, _
                             ByVal strTo_MincomAxis As String, _
                             ByVal strSender_SpotlessBranchID As String, _
                             ByVal strSender_MincomAxisTPID As String, _
                             ByVal strSender_UserAgent As String, _
                             ByVal dtCreated As DateTime?)

        'DeveloperNote: Explicit connection used since
        '               no other conenction was passed into this method
        '               and only one statement to execute (and hence
        '               no need to passs in an open connection from an
        '               outer scope).

        Const strSqlStatement As String = "UPDATE [SpotlessProcessedOrders] " & _
                                          "SET [SpotlessID] = @SpotlessID, " & _
                                          "[PayloadID] = @PayloadID, " & _
                                          "[OrderID] = @OrderID, " & _
                                          "[BuyerOrderID] = @BuyerOrderID, " & _
                                          "[From_SpotlessBranchID] = @From_SpotlessBranchID, " & _
                                          "[From_SupplierCustNo] = @From_SupplierCustNo, " & _
                                          "[From_MincomAxis] = @From_MincomAxis, " & _
                                          "[To_SpotlessSAPSupplierID] = @To_SpotlessSAPSupplierID, " & _
                                          "[To_SpotlessSupplierID] = @To_SpotlessSupplierID, " & _
                                          "[To_MincomAxis] = @To_MincomAxis, " & _
                                          "[Sender_SpotlessBranchID] = @Sender_SpotlessBranchID, " & _
                                          "[Sender_MincomAxisTPID] = @Sender_MincomAxisTPID, " & _
                                          "[Sender_UserAgent] = @Sender_UserAgent, " & _
                                          "[Created] = @Created " & _
                                          "WHERE [SpotlessOrderID] = @SpotlessOrderID"

        Try
            ' A new connection is created from the shared connection string on every call. The
            ' Using block disposes it, which closes it even when an exception is thrown before the
            ' Close call below.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Opening can itself fail, for example when the server cannot be reached; that
                ' error is wrapped by the general handler like any statement failure.
                scConnection.Open()

                'Note: Not using explicit transactions as this would not offer support for additional statements to be used in
                '      the future and inheriting the transaction from the (non-existent) outer scope.  (Sargable query with
                '      primary key in the WHERE clause - it remains to be seen if any locking is an issue in busy environments.
                '      It made more sense to use the default transaction isolation level than handle a manual transaction locally).
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    ' The 15-second timeout applies to the statement only, not to opening the
                    ' connection above.
                    scCommand.CommandTimeout = 15

                    'Setup the parameters. Also need to check for DBNull situations (possible parameters which allow nulls).
                    scCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                    scCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                    ' Same rule as in Insert: Nothing for PayloadID or BuyerOrderID leaves the
                    ' parameter unsupplied, so the update fails instead of writing NULL.
                    scCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
                    scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    scCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
                    ' As in Insert, only a Nothing reference maps to NULL, and an empty string
                    ' overwrites the stored value with an empty one. Each optional text column
                    ' down to @Sender_UserAgent is handled the same way.
                    If strFrom_SpotlessBranchID Is Nothing Then
                        scCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = strFrom_SpotlessBranchID
                    End If
                    If strFrom_SupplierCustNo Is Nothing Then
                        scCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = strFrom_SupplierCustNo
                    End If
                    If strFrom_MincomAxis Is Nothing Then
                        scCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = strFrom_MincomAxis
                    End If
                    If strTo_SpotlessSAPSupplierID Is Nothing Then
                        scCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSAPSupplierID
                    End If
                    If strTo_SpotlessSupplierID Is Nothing Then
                        scCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSupplierID
                    End If
                    If strTo_MincomAxis Is Nothing Then
                        scCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = strTo_MincomAxis
                    End If
                    If strSender_SpotlessBranchID Is Nothing Then
                        scCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = strSender_SpotlessBranchID
                    End If
                    If strSender_MincomAxisTPID Is Nothing Then
                        scCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = strSender_MincomAxisTPID
                    End If
                    If strSender_UserAgent Is Nothing Then
                        scCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = strSender_UserAgent
                    End If
                    ' An empty Nullable clears [Created] to NULL. To keep the stored creation
                    ' time, the caller must pass the value already held.
                    If Not dtCreated.HasValue Then
                        scCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' The SqlDbType.DateTime range limit described on Insert applies here too.
                        scCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
                    End If

                    'Update the record (should be only one row affected).
                    scCommand.ExecuteNonQuery()

                End Using

                ' This Close is reached only on success; on an exception, disposal at the end of
                ' the Using block closes the connection instead.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Kept ahead of the general handler for the same reason as in the inserts.
            Throw
        Catch ex As Exception
            ' The affected-row count returned by ExecuteNonQuery is not inspected. A
            ' guidSpotlessOrderID that matches no row therefore completes without reaching this
            ' handler; only errors raised by SqlClient or the server arrive here.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)

        'DeveloperNote: Explicit connection used since
        '               no other conenction was passed into this method
        '               and only one statement to execute (and hence
        '               no need to passs in an open connection from an
        '               outer scope).

        Const strSqlStatement As String = "UPDATE [SpotlessProcessedOrders] " & _
                                          "SET [SpotlessID] = @SpotlessID, " & _
                                          "[PayloadID] = @PayloadID, " & _
                                          "[OrderID] = @OrderID, " & _
                                          "[BuyerOrderID] = @BuyerOrderID, " & _
                                          "[From_SpotlessBranchID] = @From_SpotlessBranchID, " & _
                                          "[From_SupplierCustNo] = @From_SupplierCustNo, " & _
                                          "[From_MincomAxis] = @From_MincomAxis, " & _
                                          "[To_SpotlessSAPSupplierID] = @To_SpotlessSAPSupplierID, " & _
                                          "[To_SpotlessSupplierID] = @To_SpotlessSupplierID, " & _
                                          "[To_MincomAxis] = @To_MincomAxis, " & _
                                          "[Sender_SpotlessBranchID] = @Sender_SpotlessBranchID, " & _
                                          "[Sender_MincomAxisTPID] = @Sender_MincomAxisTPID, " & _
                                          "[Sender_UserAgent] = @Sender_UserAgent, " & _
                                          "[Created] = @Created " & _
                                          "WHERE [SpotlessOrderID] = @SpotlessOrderID"

        Try
            ' This overload also uses its own connection in autocommit mode, so the write is
            ' independent of any transaction the caller holds.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Note: Not using explicit transactions as this would not offer support for additional statements to be used in
                '      the future and inheriting the transaction from the (non-existent) outer scope.  (Sargable query with
                '      primary key in the WHERE clause - it remains to be seen if any locking is an issue in busy environments.
                '      It made more sense to use the default transaction isolation level than handle a manual transaction locally).
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    scCommand.CommandTimeout = 15

                    'Setup the parameters. Also need to check for DBNull situations (possible parameters which allow nulls).
                    scCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessOrderID)
                    ' Parameters bind by name, so adding the key first does not affect the column
                    ' mapping.
                    scCommand.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow(FieldNameSpotlessID)
                    scCommand.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow(FieldNamePayloadID)
                    scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                    scCommand.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow(FieldNameBuyerOrderID)
                    ' The optional columns receive exactly what the row's indexer returns for
                    ' them.
                    scCommand.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SpotlessBranchID)
                    scCommand.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_SupplierCustNo)
                    scCommand.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameFrom_MincomAxis)
                    scCommand.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSAPSupplierID)
                    scCommand.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = drRow(FieldNameTo_SpotlessSupplierID)
                    scCommand.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = drRow(FieldNameTo_MincomAxis)
                    scCommand.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_SpotlessBranchID)
                    scCommand.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = drRow(FieldNameSender_MincomAxisTPID)
                    scCommand.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = drRow(FieldNameSender_UserAgent)
                    ' [Created] is overwritten with the row's value as well, so the row must still
                    ' hold the original creation time if that column is to stay unchanged.
                    scCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)

                    'Update the record (should be only one row affected).
                    scCommand.ExecuteNonQuery()

                End Using

                ' As in the other overload, this Close runs only on success; disposal covers the
                ' failure path.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Must stay ahead of the general handler so a thread abort is not wrapped.
            Throw
        Catch ex As Exception
            ' As in the other overload, a key with no matching row produces no error, because the
            ' affected-row count is discarded.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Update: Error updating record in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
