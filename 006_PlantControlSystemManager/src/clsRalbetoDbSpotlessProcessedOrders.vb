Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

    ''' <summary>
    ''' Each FieldName constant must match a column name in both the table and
    ''' clsRalbetoDrSpotlessProcessedOrders. InsertAutoKeys and InsertManualKeys read the row by these
    ''' names, and a mismatch fails at run time rather than at compile time.
    ''' </summary>
    Public Const FieldNameSpotlessID As String = "SpotlessID"
    ''' <summary>
    ''' Each SqlDbType constant here pairs with the FieldName constant above it. The insert methods
    ''' below pass SqlDbType values directly instead of reading these constants. To change a
    ''' column's type, edit both this constant and each Parameters.Add call for that column.
    ''' </summary>
    Public Const FieldTypeSpotlessID As SqlDbType = SqlDbType.Int

    ''' <summary>
    ''' PayloadID is one of two text columns sent as VarChar rather than NVarChar. BuyerOrderID is
    ''' the other.
    ''' </summary>
    Public Const FieldNamePayloadID As String = "PayloadID"
    ''' <summary>
    ''' VarChar parameters carry non-Unicode text, so a character outside the server's code page may
    ''' not be stored as given. The NVarChar fields below do not have this limit.
    ''' </summary>
    Public Const FieldTypePayloadID As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameOrderID As String = "OrderID"
    Public Const FieldTypeOrderID As SqlDbType = SqlDbType.Int

    Public Const FieldNameBuyerOrderID As String = "BuyerOrderID"
    Public Const FieldTypeBuyerOrderID As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameSpotlessOrderID As String = "SpotlessOrderID"
    ''' <summary>
    ''' UniqueIdentifier corresponds to a .NET Guid. A value that SqlClient cannot convert to a Guid
    ''' makes ExecuteNonQuery fail, and the general Catch wraps that failure.
    ''' </summary>
    Public Const FieldTypeSpotlessOrderID As SqlDbType = SqlDbType.UniqueIdentifier

    Public Const FieldNameFrom_SpotlessBranchID As String = "From_SpotlessBranchID"
    ''' <summary>
    ''' The nine From_, To_ and Sender_ columns are all NVarChar. These are the string fields whose
    ''' Nothing value the two Insert overloads map to DBNull.
    ''' </summary>
    Public Const FieldTypeFrom_SpotlessBranchID As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameFrom_SupplierCustNo As String = "From_SupplierCustNo"
    Public Const FieldTypeFrom_SupplierCustNo As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameFrom_MincomAxis As String = "From_MincomAxis"
    Public Const FieldTypeFrom_MincomAxis As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTo_SpotlessSAPSupplierID As String = "To_SpotlessSAPSupplierID"
    Public Const FieldTypeTo_SpotlessSAPSupplierID As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTo_SpotlessSupplierID As String = "To_SpotlessSupplierID"
    Public Const FieldTypeTo_SpotlessSupplierID As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTo_MincomAxis As String = "To_MincomAxis"
    Public Const FieldTypeTo_MincomAxis As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSender_SpotlessBranchID As String = "Sender_SpotlessBranchID"
    Public Const FieldTypeSender_SpotlessBranchID As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSender_MincomAxisTPID As String = "Sender_MincomAxisTPID"
    Public Const FieldTypeSender_MincomAxisTPID As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSender_UserAgent As String = "Sender_UserAgent"
    Public Const FieldTypeSender_UserAgent As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' In the two Insert overloads, Created is the only non-string parameter that can be sent as
    ''' NULL. The Integer and Guid parameters are value types and always carry a value.
    ''' </summary>
    Public Const FieldNameCreated As String = "Created"
    ''' <summary>
    ''' SqlDbType.DateTime is the older SQL Server datetime type. It rounds fractional seconds to
    ''' steps of 0, 3 or 7 thousandths, so 23:59:59.999 is stored as 00:00:00.000 of the next day.
    ''' </summary>
    Public Const FieldTypeCreated As SqlDbType = SqlDbType.DateTime

#Region " Methods "
    ''' ----------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the SpotlessProcessedOrders table.
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Friend Shared Function Insert(ByVal intSpotlessID As Integer, ByVal strPayloadID As String, ByVal intOrderID As Integer, ByVal strBuyerOrderID As String, ByVal strFrom_SpotlessBranchID As String, ByVal strFrom_SupplierCustNo As String, ByVal strFrom_MincomAxis As String, ByVal strTo_SpotlessSAPSupplierID As String, ByVal strTo_SpotlessSupplierID As String, ByVal strTo_MincomAxis As String, ByVal strSender_SpotlessBranchID As String, ByVal strSender_MincomAxisTPID As String, ByVal strSender_UserAgent As String, ByVal dtCreated As Nullable(Of DateTime)) As Guid
        ' Every failure in this block, from opening the connection to running the insert, ends in
        ' one of the two Catch clauses below. The caller therefore sees either a
        ' ThreadAbortException or an ApplicationException whose InnerException holds the original
        ' error.
        Try
            ' The column list and the VALUES list must stay in the same position order. The same
            ' statement appears in all four insert methods, so a column change has to be made in
            ' each one.
            Dim strSql As String = "INSERT INTO [SpotlessProcessedOrders] " & _
                "([SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], " & _
                "[From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], " & _
                "[Created]) " & _
                "VALUES (@SpotlessID, @PayloadID, @OrderID, @BuyerOrderID, @SpotlessOrderID, " & _
                "@From_SpotlessBranchID, @From_SupplierCustNo, @From_MincomAxis, " & _
                "@To_SpotlessSAPSupplierID, @To_SpotlessSupplierID, @To_MincomAxis, " & _
                "@Sender_SpotlessBranchID, @Sender_MincomAxisTPID, @Sender_UserAgent, " & _
                "@Created)"
            ' The tracking key is generated on the client before the connection opens, so the
            ' caller learns it from the return value and no read-back is needed.
            Dim guidSpotlessOrderID As Guid = Guid.NewGuid
            ' Each call opens its own connection and runs a single statement with no explicit
            ' transaction. The insert therefore commits on its own as soon as ExecuteNonQuery
            ' returns.
            Using MyConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' If the server cannot be reached, Open throws before any parameter is built, and
                ' the generated key is discarded along with the exception.
                MyConn.Open()
                ' The command is created inside the connection's Using block, so it is disposed
                ' before the connection is closed.
                Using MyCmd As New SqlClient.SqlCommand(strSql, MyConn)
                    ' The command is given 15 seconds. A timeout surfaces as a SqlException, which
                    ' the catch below wraps in an ApplicationException.
                    MyCmd.CommandTimeout = 15
                    ' An Integer cannot hold Nothing, so a caller who passes Nothing gets 0 stored
                    ' here, never NULL. The same holds for OrderID below.
                    MyCmd.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                    ' PayloadID and BuyerOrderID are not mapped to DBNull, so a Nothing value in
                    ' either is sent as a parameter with no value.
                    MyCmd.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
                    MyCmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    ' No Size is set on any parameter in this method. SqlClient sizes each text
                    ' parameter from the string it holds, and it is left to the server to reject a
                    ' string too long for its column.
                    MyCmd.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
                    ' Guid.NewGuid gives a new key on every call, and no lookup comes before the
                    ' insert. Two calls with the same OrderID therefore try to store two rows with
                    ' different keys. Whether both are kept depends on the table, not on this
                    ' code.
                    MyCmd.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                    ' SqlClient treats a parameter whose Value is Nothing as not supplied and
                    ' fails the command. So each Nothing string is mapped to DBNull.Value to store
                    ' NULL instead. Only the NVarChar fields and Created get this mapping.
                    If strFrom_SpotlessBranchID Is Nothing Then
                        ' Only Nothing takes this branch. An empty string goes to the Else branch
                        ' and is stored as an empty string, not as NULL, and the eight checks
                        ' below follow the same rule.
                        MyCmd.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = strFrom_SpotlessBranchID
                    End If
                    ' Each of these If blocks adds exactly one parameter, either DBNull or the
                    ' string. The parameter name is written twice in each block, so a rename must
                    ' change both lines.
                    If strFrom_SupplierCustNo Is Nothing Then
                        MyCmd.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = strFrom_SupplierCustNo
                    End If
                    If strFrom_MincomAxis Is Nothing Then
                        MyCmd.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = strFrom_MincomAxis
                    End If
                    If strTo_SpotlessSAPSupplierID Is Nothing Then
                        MyCmd.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSAPSupplierID
                    End If
                    If strTo_SpotlessSupplierID Is Nothing Then
                        MyCmd.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSupplierID
                    End If
                    If strTo_MincomAxis Is Nothing Then
                        MyCmd.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = strTo_MincomAxis
                    End If
                    If strSender_SpotlessBranchID Is Nothing Then
                        MyCmd.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = strSender_SpotlessBranchID
                    End If
                    If strSender_MincomAxisTPID Is Nothing Then
                        MyCmd.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = strSender_MincomAxisTPID
                    End If
                    If strSender_UserAgent Is Nothing Then
                        MyCmd.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = strSender_UserAgent
                    End If
                    ' A Nothing Created is stored as NULL. Any supplied value must fit the SQL
                    ' Server datetime range, which starts at 1 January 1753. DateTime.MinValue,
                    ' for example, falls outside it, and the insert fails.
                    If dtCreated Is Nothing Then
                        ' For a Nullable(Of DateTime), Is Nothing is true exactly when HasValue is
                        ' False. Otherwise, assigning the Nullable to Value boxes the underlying
                        ' DateTime, which is sent as it stands with no time zone conversion.
                        MyCmd.Parameters.Add("@Created", SqlDbType.DateTime).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
                    End If
                    ' The row count returned here is discarded. Success is judged only by the
                    ' absence of an exception, so a statement that ran without error is treated as
                    ' one stored row.
                    MyCmd.ExecuteNonQuery()
                End Using
                ' Closing here is only the normal path. If an exception is thrown, End Using still
                ' disposes and closes the connection.
                MyConn.Close()
            End Using
            ' The key is returned only after the insert succeeds. On any failure the method throws
            ' instead, so callers never receive a key for a row that was not stored.
            Return guidSpotlessOrderID
        Catch ex As Threading.ThreadAbortException
            ' A plain Throw passes the abort on with its original stack. This clause must stay
            ' before the general Catch, because a Catch of System.Exception placed first would
            ' catch the abort and wrap it.
            Throw
        Catch ex As System.Exception
            ' Insert failed - Throw an ApplicationException that contains the inner exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table """ & "SpotlessProcessedOrders" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' ----------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the SpotlessProcessedOrders table.
    ''' </summary>
    ''' ----------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal intSpotlessID As Integer, ByVal strPayloadID As String, ByVal intOrderID As Integer, ByVal strBuyerOrderID As String, ByVal guidSpotlessOrderID As Guid, ByVal strFrom_SpotlessBranchID As String, ByVal strFrom_SupplierCustNo As String, ByVal strFrom_MincomAxis As String, ByVal strTo_SpotlessSAPSupplierID As String, ByVal strTo_SpotlessSupplierID As String, ByVal strTo_MincomAxis As String, ByVal strSender_SpotlessBranchID As String, ByVal strSender_MincomAxisTPID As String, ByVal strSender_UserAgent As String, ByVal dtCreated As Nullable(Of DateTime))
        ' The caller supplies the tracking key, and it is sent exactly as given, including
        ' Guid.Empty.
        Try
            ' Overload resolution picks this Sub over the Function when a Guid is passed in fifth
            ' position. The Sub returns nothing, so to find the row later the caller must keep the
            ' key it passed.
            Dim strSql As String = "INSERT INTO [SpotlessProcessedOrders] " & _
                "([SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], " & _
                "[From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], " & _
                "[Created]) " & _
                "VALUES (@SpotlessID, @PayloadID, @OrderID, @BuyerOrderID, @SpotlessOrderID, " & _
                "@From_SpotlessBranchID, @From_SupplierCustNo, @From_MincomAxis, " & _
                "@To_SpotlessSAPSupplierID, @To_SpotlessSupplierID, @To_MincomAxis, " & _
                "@Sender_SpotlessBranchID, @Sender_MincomAxisTPID, @Sender_UserAgent, " & _
                "@Created)"
            ' Apart from where the tracking key comes from, this overload maps parameters the same
            ' way as the Function overload above.
            Using MyConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' A failure at Open, at any parameter or at ExecuteNonQuery leaves no row behind,
                ' because the whole insert is one statement.
                MyConn.Open()
                Using MyCmd As New SqlClient.SqlCommand(strSql, MyConn)
                    ' This is the same 15 second limit as in the other three methods. Each method
                    ' sets its own value, so changing one does not change the others.
                    MyCmd.CommandTimeout = 15
                    MyCmd.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = intSpotlessID
                    MyCmd.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = strPayloadID
                    MyCmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    MyCmd.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = strBuyerOrderID
                    ' This code does not check the key for uniqueness. Whether a repeated Guid is
                    ' stored again or rejected depends on the table.
                    MyCmd.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                    ' These nine If blocks copy the Function overload's blocks. A change to the
                    ' NULL rule for one column has to be made in both overloads.
                    If strFrom_SpotlessBranchID Is Nothing Then
                        MyCmd.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = strFrom_SpotlessBranchID
                    End If
                    If strFrom_SupplierCustNo Is Nothing Then
                        MyCmd.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = strFrom_SupplierCustNo
                    End If
                    If strFrom_MincomAxis Is Nothing Then
                        MyCmd.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = strFrom_MincomAxis
                    End If
                    If strTo_SpotlessSAPSupplierID Is Nothing Then
                        MyCmd.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSAPSupplierID
                    End If
                    If strTo_SpotlessSupplierID Is Nothing Then
                        MyCmd.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = strTo_SpotlessSupplierID
                    End If
                    If strTo_MincomAxis Is Nothing Then
                        MyCmd.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = strTo_MincomAxis
                    End If
                    If strSender_SpotlessBranchID Is Nothing Then
                        MyCmd.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = strSender_SpotlessBranchID
                    End If
                    If strSender_MincomAxisTPID Is Nothing Then
                        MyCmd.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = strSender_MincomAxisTPID
                    End If
                    If strSender_UserAgent Is Nothing Then
                        MyCmd.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = strSender_UserAgent
                    End If
                    ' A supplied date before 1 January 1753 fails here as in the Function
                    ' overload, and the Catch below wraps the resulting SqlException.
                    If dtCreated Is Nothing Then
                        MyCmd.Parameters.Add("@Created", SqlDbType.DateTime).Value = DBNull.Value
                    Else : MyCmd.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
                    End If
                    MyCmd.ExecuteNonQuery()
                End Using
                MyConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' As in the Function, an abort is passed on unwrapped. Every other exception,
            ' including any error the server raises for the insert, becomes an
            ' ApplicationException with the original as its InnerException.
            Throw
        Catch ex As System.Exception
            ' Insert failed - Throw an ApplicationException that contains the inner exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table """ & "SpotlessProcessedOrders" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' ----------------------------------------------------------
    ''' <summary>
    ''' Inserts a row into the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="drRow">DataRow to be inserted</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)
        ' The caller supplies every column value except the key. The key comes back through drRow
        ' rather than a return value, since this is a Sub.
        Try
            Dim strSql As String = "INSERT INTO [SpotlessProcessedOrders] " & _
                "([SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], " & _
                "[From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], " & _
                "[Created]) " & _
                "VALUES (@SpotlessID, @PayloadID, @OrderID, @BuyerOrderID, @SpotlessOrderID, " & _
                "@From_SpotlessBranchID, @From_SupplierCustNo, @From_MincomAxis, " & _
                "@To_SpotlessSAPSupplierID, @To_SpotlessSupplierID, @To_MincomAxis, " & _
                "@Sender_SpotlessBranchID, @Sender_MincomAxisTPID, @Sender_UserAgent, " & _
                "@Created)"
            Dim guidSpotlessOrderID As Guid = Guid.NewGuid
            Using MyConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                MyConn.Open()
                Using MyCmd As New SqlClient.SqlCommand(strSql, MyConn)
                    MyCmd.CommandTimeout = 15
                    MyCmd.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                    ' DataRow.Item returns DBNull.Value for a null column, so values read from the
                    ' row need no Nothing-to-DBNull mapping.
                    MyCmd.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow.Item(FieldNameSpotlessID)
                    MyCmd.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow.Item(FieldNamePayloadID)
                    ' Row values are passed as they are. SqlClient converts each to the declared
                    ' SqlDbType, and a value it cannot convert, such as non-numeric text for an
                    ' Int column, makes ExecuteNonQuery fail.
                    MyCmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    MyCmd.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow.Item(FieldNameBuyerOrderID)
                    MyCmd.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_SpotlessBranchID)
                    MyCmd.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_SupplierCustNo)
                    MyCmd.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_MincomAxis)
                    MyCmd.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_SpotlessSAPSupplierID)
                    MyCmd.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_SpotlessSupplierID)
                    MyCmd.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_MincomAxis)
                    MyCmd.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_SpotlessBranchID)
                    MyCmd.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_MincomAxisTPID)
                    MyCmd.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_UserAgent)
                    ' Created comes from the row unchanged, so a date outside the SQL Server
                    ' datetime range fails the insert here just as it does in the Insert
                    ' overloads.
                    MyCmd.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
                    MyCmd.ExecuteNonQuery()
                    drRow.Item(FieldNameSpotlessOrderID) = guidSpotlessOrderID
                End Using
                ' Close runs after the row has received its new key. Disposing the connection at
                ' End Using would also close it if this line were skipped by an exception.
                MyConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' An abort passes through unwrapped. Any other failure, from Open through the row
            ' update, leaves through the general Catch below.
            Throw
        Catch ex As System.Exception
            ' Insert failed - Throw an ApplicationException that contains the inner exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpotlessProcessedOrders.InsertAutoKeys: Error inserting record to table """ & "SpotlessProcessedOrders" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' ----------------------------------------------------------
    ''' <summary>
    ''' Inserts a row into the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="drRow">DataRow to be inserted</param>
    ''' ----------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrSpotlessProcessedOrders)
        ' Every column value, including the tracking key, comes from drRow. Nothing is generated
        ' here, and the row is not changed.
        Try
            ' Calling this method twice with the same row sends the same values both times, key
            ' included, because nothing here generates or alters a value.
            Dim strSql As String = "INSERT INTO [SpotlessProcessedOrders] " & _
                "([SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], " & _
                "[From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], " & _
                "[Created]) " & _
                "VALUES (@SpotlessID, @PayloadID, @OrderID, @BuyerOrderID, @SpotlessOrderID, " & _
                "@From_SpotlessBranchID, @From_SupplierCustNo, @From_MincomAxis, " & _
                "@To_SpotlessSAPSupplierID, @To_SpotlessSupplierID, @To_MincomAxis, " & _
                "@Sender_SpotlessBranchID, @Sender_MincomAxisTPID, @Sender_UserAgent, " & _
                "@Created)"
            ' As in the other methods, each call uses its own connection and a single
            ' autocommitted statement.
            Using MyConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                MyConn.Open()
                Using MyCmd As New SqlClient.SqlCommand(strSql, MyConn)
                    MyCmd.CommandTimeout = 15
                    ' drRow is not checked for Nothing. A Nothing row makes the first Item call
                    ' throw, and that error comes back wrapped as an ApplicationException.
                    MyCmd.Parameters.Add("@SpotlessID", SqlDbType.Int).Value = drRow.Item(FieldNameSpotlessID)
                    MyCmd.Parameters.Add("@PayloadID", SqlDbType.VarChar).Value = drRow.Item(FieldNamePayloadID)
                    MyCmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderID)
                    MyCmd.Parameters.Add("@BuyerOrderID", SqlDbType.VarChar).Value = drRow.Item(FieldNameBuyerOrderID)
                    ' The caller owns the key here: whatever the row holds is sent unchanged. A
                    ' DBNull in the row is sent as NULL.
                    MyCmd.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessOrderID)
                    MyCmd.Parameters.Add("@From_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_SpotlessBranchID)
                    MyCmd.Parameters.Add("@From_SupplierCustNo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_SupplierCustNo)
                    MyCmd.Parameters.Add("@From_MincomAxis", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFrom_MincomAxis)
                    MyCmd.Parameters.Add("@To_SpotlessSAPSupplierID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_SpotlessSAPSupplierID)
                    MyCmd.Parameters.Add("@To_SpotlessSupplierID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_SpotlessSupplierID)
                    MyCmd.Parameters.Add("@To_MincomAxis", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTo_MincomAxis)
                    MyCmd.Parameters.Add("@Sender_SpotlessBranchID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_SpotlessBranchID)
                    MyCmd.Parameters.Add("@Sender_MincomAxisTPID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_MincomAxisTPID)
                    MyCmd.Parameters.Add("@Sender_UserAgent", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSender_UserAgent)
                    MyCmd.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
                    ' A key the server cannot convert, a key the table rejects, or any other
                    ' server error surfaces here and goes to the general Catch.
                    MyCmd.ExecuteNonQuery()
                End Using
                MyConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' An abort passes through unwrapped. Every other exception is wrapped with the
            ' original kept as its InnerException.
            Throw
        Catch ex As System.Exception
            ' Insert failed - Throw an ApplicationException that contains the inner exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbSpotlessProcessedOrders.Insert: Error inserting record to table """ & "SpotlessProcessedOrders" & """: " & ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
