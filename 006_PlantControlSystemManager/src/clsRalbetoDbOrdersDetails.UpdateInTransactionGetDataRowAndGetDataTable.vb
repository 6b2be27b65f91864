' Reads and updates rows of the SQL Server table OrdersDetails, whose rows are selected by the
' pair OrderID and ProductID, as the class's typed row and table objects. The three Update
' overloads run on a connection and transaction supplied by the caller and never open, commit or
' close them. Every read opens its own short-lived connection from
' Connection.RalbetoConnectionString. The ParamArray overloads turn each SqlParameter's name,
' minus its leading '@', into a column name, so each name must match a column. Every method gives
' its command a 15-second timeout and wraps any failure other than a thread abort in an
' ApplicationException that keeps the original as inner exception.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

#Region " Update "
    ''' <summary>
    ''' Overwrites all fourteen non-key columns of the rows whose OrderID and ProductID match the
    ''' first two arguments; OrderDetailsID is one of the columns written, not part of the key. The
    ''' last five arguments may be Nothing and are then written as SQL NULL. Because the command
    ''' runs on the caller's connection and transaction, the change commits or rolls back with the
    ''' rest of the caller's work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
            , ByVal stTransaction As SqlTransaction _
            , ByVal intOrderID As Integer _
            , ByVal intProductID As Integer _
            , ByVal strOrderItemType As String _
            , ByVal decItemUnitPrice As Decimal _
            , ByVal decItemQuantity As Decimal _
            , ByVal decOrderItemWeight As Decimal _
            , ByVal blnProductPick As Boolean _
            , ByVal strPriceChangeReason As String _
            , ByVal blnOrderItemWeightBased As Boolean _
            , ByVal blnInPickingList As Boolean _
            , ByVal strOrderItemNote As String _
            , ByVal decOrderItemQuantity As Decimal? _
            , ByVal intOrderDetailsID As Integer? _
            , ByVal strOrderItemPickInfo As String _
            , ByVal strOrderItemStatusCode As String _
            , ByVal blnOrderItemReady As Boolean?)
        Try
            Const strCommand As String = "UPDATE [OrdersDetails] SET " _
                        & "[OrderItemType] = @OrderItemType" _
                        & ", [ItemUnitPrice] = @ItemUnitPrice" _
                        & ", [ItemQuantity] = @ItemQuantity" _
                        & ", [OrderItemWeight] = @OrderItemWeight" _
                        & ", [ProductPick] = @ProductPick" _
                        & ", [PriceChangeReason] = @PriceChangeReason" _
                        & ", [OrderItemWeightBased] = @OrderItemWeightBased" _
                        & ", [InPickingList] = @InPickingList" _
                        & ", [OrderItemNote] = @OrderItemNote" _
                        & ", [OrderItemQuantity] = @OrderItemQuantity" _
                        & ", [OrderDetailsID] = @OrderDetailsID" _
                        & ", [OrderItemPickInfo] = @OrderItemPickInfo" _
                        & ", [OrderItemStatusCode] = @OrderItemStatusCode" _
                        & ", [OrderItemReady] = @OrderItemReady" _
                        & " WHERE [OrderID] = @OrderID" _
                        & " AND [ProductID] = @ProductID"
            ' SqlClient refuses to run a command on a connection that has a pending local
            ' transaction unless that transaction is set on the command, so stTransaction must be
            ' the one begun on scConnection.
            Using cmdUpdate As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)
                ' CommandTimeout is in seconds; if the update runs longer, SqlClient raises an
                ' exception that the Catch below wraps.
                cmdUpdate.CommandTimeout = 15
                ' The keys appear only in the WHERE clause, so they select rows and are never
                ' changed by this statement.
                cmdUpdate.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                cmdUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                cmdUpdate.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = strOrderItemType
                ' Price, quantity and weight are sent as Money, which SQL Server stores with four
                ' decimal places.
                cmdUpdate.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = decItemUnitPrice
                cmdUpdate.Parameters.Add("@ItemQuantity", SqlDbType.Money).Value = decItemQuantity
                cmdUpdate.Parameters.Add("@OrderItemWeight", SqlDbType.Money).Value = decOrderItemWeight
                cmdUpdate.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = blnProductPick
                cmdUpdate.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = strPriceChangeReason
                cmdUpdate.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = blnOrderItemWeightBased
                cmdUpdate.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = blnInPickingList
                cmdUpdate.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = strOrderItemNote
                ' A parameter whose Value is Nothing counts as not supplied and makes the command
                ' fail, so a missing value is sent as DBNull.Value, which writes SQL NULL. The
                ' same test is repeated for each of the next four arguments.
                If (decOrderItemQuantity Is Nothing) Then
                    cmdUpdate.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = decOrderItemQuantity
                End If
                If (intOrderDetailsID Is Nothing) Then
                    cmdUpdate.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = intOrderDetailsID
                End If
                If (strOrderItemPickInfo Is Nothing) Then
                    cmdUpdate.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = strOrderItemPickInfo
                End If
                If (strOrderItemStatusCode Is Nothing) Then
                    cmdUpdate.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = strOrderItemStatusCode
                End If
                If (blnOrderItemReady Is Nothing) Then
                    cmdUpdate.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = blnOrderItemReady
                End If
                ' The count of affected rows is not checked. If no row has this OrderID and
                ' ProductID, nothing changes and no error is raised; if several rows share the
                ' pair, all of them are updated.
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is so that a thread abort is not wrapped as an ApplicationException like
            ' other failures.
            Throw
        Catch ex As Exception
            ' Every other failure, including a timeout or SQL error, becomes an
            ' ApplicationException naming the method and table, with the original kept as
            ' InnerException for the caller to inspect.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: " _
                    & "Error updating record in table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same fourteen columns with the same WHERE clause as the overload above, but takes
    ''' every value, keys included, from a typed row.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
            , ByVal stTransaction As SqlTransaction _
            , ByVal drRow As clsRalbetoDrOrdersDetails)
        Try
            Const strCommand As String = "UPDATE [OrdersDetails] SET " _
                        & "[OrderItemType] = @OrderItemType" _
                        & ", [ItemUnitPrice] = @ItemUnitPrice" _
                        & ", [ItemQuantity] = @ItemQuantity" _
                        & ", [OrderItemWeight] = @OrderItemWeight" _
                        & ", [ProductPick] = @ProductPick" _
                        & ", [PriceChangeReason] = @PriceChangeReason" _
                        & ", [OrderItemWeightBased] = @OrderItemWeightBased" _
                        & ", [InPickingList] = @InPickingList" _
                        & ", [OrderItemNote] = @OrderItemNote" _
                        & ", [OrderItemQuantity] = @OrderItemQuantity" _
                        & ", [OrderDetailsID] = @OrderDetailsID" _
                        & ", [OrderItemPickInfo] = @OrderItemPickInfo" _
                        & ", [OrderItemStatusCode] = @OrderItemStatusCode" _
                        & ", [OrderItemReady] = @OrderItemReady" _
                        & " WHERE [OrderID] = @OrderID" _
                        & " AND [ProductID] = @ProductID"
            Using cmdUpdate As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                ' Keys are read from the row's current values, so if the caller edited OrderID or
                ' ProductID in the row, the WHERE clause targets the row matching the edited pair
                ' rather than the one the row was loaded from.
                cmdUpdate.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                cmdUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(FieldNameProductID)
                cmdUpdate.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemType)
                cmdUpdate.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = drRow(FieldNameItemUnitPrice)
                cmdUpdate.Parameters.Add("@ItemQuantity", SqlDbType.Money).Value = drRow(FieldNameItemQuantity)
                cmdUpdate.Parameters.Add("@OrderItemWeight", SqlDbType.Money).Value = drRow(FieldNameOrderItemWeight)
                cmdUpdate.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = drRow(FieldNameProductPick)
                cmdUpdate.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = drRow(FieldNamePriceChangeReason)
                cmdUpdate.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = drRow(FieldNameOrderItemWeightBased)
                cmdUpdate.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = drRow(FieldNameInPickingList)
                cmdUpdate.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemNote)
                ' No Nothing checks are needed here, because reading a NULL column from a DataRow
                ' already yields DBNull.Value, which is sent as SQL NULL.
                cmdUpdate.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = drRow(FieldNameOrderItemQuantity)
                cmdUpdate.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = drRow(FieldNameOrderDetailsID)
                cmdUpdate.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemPickInfo)
                cmdUpdate.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemStatusCode)
                cmdUpdate.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = drRow(FieldNameOrderItemReady)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: " _
                    & "Error updating record in table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
            , ByVal stTransaction As SqlTransaction _
            , ByVal intOrderID As Integer _
            , ByVal intProductID As Integer _
            , ByVal ParamArray aspParams() As SqlParameter)
        Dim strCommand As String
        ' Collects one "[Column] = @Name" piece per parameter, in the order the parameters were
        ' passed.
        Dim lstUpdates As List(Of String) = New List(Of String)
        Try
            For Each spParameter As SqlParameter In aspParams
                ' The name is checked before any SQL is built. The exception thrown here is caught
                ' by the generic Catch below and rewrapped, so callers see an
                ' ApplicationException.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' TrimStart strips only leading '@' characters. The parameters "@ProductPick" and
                ' "@InPickingList" give "[ProductPick] = @ProductPick" and "[InPickingList] =
                ' @InPickingList", which the next line joins with ", ".
                lstUpdates.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' The key parameters are added separately below. A caller passing its own @OrderID or
            ' @ProductID would put a duplicate parameter name into the batch and make the command
            ' fail.
            strCommand = "UPDATE [OrdersDetails] SET " & String.Join(", ", lstUpdates.ToArray()) & " WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"
            Using cmdUpdate As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                cmdUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                ' AddRange attaches the caller's own SqlParameter objects. SqlClient lets a
                ' parameter belong to only one command's collection at a time, so the same objects
                ' cannot simply be reused for another command later.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: " _
                    & "Error updating record in table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " GetDataRow "
    ''' <summary>
    ''' Returns the first row the query yields from the whole table, or Nothing when the table is
    ''' empty. The query has no ORDER BY, and SQL Server does not promise which row comes first
    ''' without one.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrOrdersDetails
        Dim drReturn As clsRalbetoDrOrdersDetails = Nothing
        Try
            Const strCommand As String = "SELECT [OrderID], [ProductID]" _
                        & ", [OrderItemType], [ItemUnitPrice]" _
                        & ", [ItemQuantity], [OrderItemWeight]" _
                        & ", [ProductPick], [PriceChangeReason]" _
                        & ", [OrderItemWeightBased], [InPickingList]" _
                        & ", [OrderItemNote], [OrderItemQuantity]" _
                        & ", [OrderDetailsID], [OrderItemPickInfo]" _
                        & ", [OrderItemStatusCode], [OrderItemReady]" _
                        & " FROM [OrdersDetails]"
            ' A fresh connection is opened for each call. The Using blocks close and dispose it
            ' even when Fill throws.
            Using cnMain As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As SqlCommand = New SqlCommand(strCommand, cnMain)
                    cmMain.CommandTimeout = 15
                    Using adMain As SqlDataAdapter = New SqlDataAdapter(cmMain)
                        Using dt As clsRalbetoDtOrdersDetails = New clsRalbetoDtOrdersDetails
                            ' Fill uses the connection opened above and, finding it already open,
                            ' leaves it open.
                            adMain.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                ' Only the first row is kept and the rest are dropped. The row
                                ' still refers to dt, which its Using block disposes, but
                                ' disposing a DataTable does not clear its rows, so the returned
                                ' values stay readable.
                                drReturn = CType(dt.Rows(0), clsRalbetoDrOrdersDetails)
                            End If
                        End Using
                    End Using
                End Using
                ' Closes the connection explicitly on the normal path; the End Using that follows
                ' would close it anyway.
                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: " _
                    & "Error retrieving data from table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
        ' Nothing here means no row was found. Failures never reach this line, because they are
        ' rethrown above.
        Return drReturn
    End Function

    ''' <summary>
    ''' Performs the same read, filtered by one equality test per parameter, joined with AND. With
    ''' no parameters there is no WHERE clause, so the result is the same as the parameterless
    ''' overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersDetails
        Dim drReturn As clsRalbetoDrOrdersDetails = Nothing
        Try
            Dim strCommand As String
            Dim splCurrent As SqlParameter
            Dim lstWhere As List(Of String) = New List(Of String)
            Const strCommandBody As String = "SELECT [OrderID], [ProductID]" _
                                & ", [OrderItemType], [ItemUnitPrice]" _
                                & ", [ItemQuantity], [OrderItemWeight]" _
                                & ", [ProductPick], [PriceChangeReason]" _
                                & ", [OrderItemWeightBased], [InPickingList]" _
                                & ", [OrderItemNote], [OrderItemQuantity]" _
                                & ", [OrderDetailsID], [OrderItemPickInfo]" _
                                & ", [OrderItemStatusCode], [OrderItemReady]" _
                                & " FROM [OrdersDetails]"
            strCommand = strCommandBody
            For Each splCurrent In aspParams
                If Not splCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splCurrent.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@OrderID" becomes "[OrderID] =
                ' @OrderID".
                lstWhere.Add("[" & splCurrent.ParameterName.Trim("@"c) & "] = " & splCurrent.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' With "@OrderID" = 7 and "@ProductPick" = True, the command ends with " WHERE
                ' [OrderID] = @OrderID AND [ProductPick] = @ProductPick". Join here is the Visual
                ' Basic function, which takes the array first and the separator second.
                strCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cnMain As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As SqlCommand = New SqlCommand(strCommand, cnMain)
                    cmMain.CommandTimeout = 15
                    ' As in the ParamArray Update, the caller's parameter objects now belong to
                    ' this command's collection.
                    cmMain.Parameters.AddRange(aspParams)
                    Using adMain As SqlDataAdapter = New SqlDataAdapter(cmMain)
                        Using dt As clsRalbetoDtOrdersDetails = New clsRalbetoDtOrdersDetails
                            adMain.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drReturn = CType(dt.Rows(0), clsRalbetoDrOrdersDetails)
                            End If
                        End Using
                    End Using
                End Using
                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: " _
                    & "Error retrieving data from table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
        Return drReturn
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersDetails
        Dim drReturn As clsRalbetoDrOrdersDetails = Nothing
        Try
            Dim strCommand As String
            Dim splCurrent As SqlParameter
            Dim lstWhere As List(Of String) = New List(Of String)
            Const strCommandBody As String = "SELECT [OrderID], [ProductID]" _
                                & ", [OrderItemType], [ItemUnitPrice]" _
                                & ", [ItemQuantity], [OrderItemWeight]" _
                                & ", [ProductPick], [PriceChangeReason]" _
                                & ", [OrderItemWeightBased], [InPickingList]" _
                                & ", [OrderItemNote], [OrderItemQuantity]" _
                                & ", [OrderDetailsID], [OrderItemPickInfo]" _
                                & ", [OrderItemStatusCode], [OrderItemReady]" _
                                & " FROM [OrdersDetails]"
            strCommand = strCommandBody
            For Each splCurrent In aspParams
                If Not splCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splCurrent.ParameterName)
                End If
                ' The test looks at the runtime type of Value, so a number, a Boolean or
                ' DBNull.Value takes the equality branch.
                If TypeOf splCurrent.Value Is String Then
                    lstWhere.Add("[" & splCurrent.ParameterName.Trim("@"c) & "] LIKE " & splCurrent.ParameterName)
                Else
                    ' Under SQL Server's default ANSI_NULLS setting, a DBNull.Value parameter
                    ' compares here as "= NULL" and matches no row.
                    lstWhere.Add("[" & splCurrent.ParameterName.Trim("@"c) & "] = " & splCurrent.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cnMain As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As SqlCommand = New SqlCommand(strCommand, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddRange(aspParams)
                    Using adMain As SqlDataAdapter = New SqlDataAdapter(cmMain)
                        Using dt As clsRalbetoDtOrdersDetails = New clsRalbetoDtOrdersDetails
                            adMain.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drReturn = CType(dt.Rows(0), clsRalbetoDrOrdersDetails)
                            End If
                        End Using
                    End Using
                End Using
                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: " _
                    & "Error retrieving data from table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Fetches the row for one OrderID and ProductID pair, or Nothing if there is none. If more
    ''' than one row shares the pair, only the first one returned is kept.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intOrderID As Integer, ByVal intProductID As Integer) As clsRalbetoDrOrdersDetails
        Dim drReturn As clsRalbetoDrOrdersDetails = Nothing
        Try
            Const strCommand As String = "SELECT [OrderID], [ProductID]" _
                        & ", [OrderItemType], [ItemUnitPrice]" _
                        & ", [ItemQuantity], [OrderItemWeight]" _
                        & ", [ProductPick], [PriceChangeReason]" _
                        & ", [OrderItemWeightBased], [InPickingList]" _
                        & ", [OrderItemNote], [OrderItemQuantity]" _
                        & ", [OrderDetailsID], [OrderItemPickInfo]" _
                        & ", [OrderItemStatusCode], [OrderItemReady]" _
                        & " FROM [OrdersDetails]" _
                    & " WHERE [OrderID] = @OrderID" _
                    & " AND [ProductID] = @ProductID"
            Using cnMain As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As SqlCommand = New SqlCommand(strCommand, cnMain)
                    cmMain.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, which gives Int,
                    ' the same type as the key parameters in Update.
                    cmMain.Parameters.AddWithValue("@OrderID", intOrderID)
                    cmMain.Parameters.AddWithValue("@ProductID", intProductID)
                    Using adMain As SqlDataAdapter = New SqlDataAdapter(cmMain)
                        Using dt As clsRalbetoDtOrdersDetails = New clsRalbetoDtOrdersDetails
                            adMain.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drReturn = CType(dt.Rows(0), clsRalbetoDrOrdersDetails)
                            End If
                        End Using
                    End Using
                End Using
                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: " _
                    & "Error retrieving data from table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
        Return drReturn
    End Function

#End Region

#Region " GetDataTable "
    ''' <summary>
    ''' Returns every row of the table. An empty table gives an empty clsRalbetoDtOrdersDetails, never
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtOrdersDetails
        ' This variable stays unassigned on the failure path, but both Catch blocks throw, so the
        ' Return is reached only after Fill has run.
        Dim dtReturn As clsRalbetoDtOrdersDetails
        Try
            Const strCommand As String = "SELECT [OrderID], [ProductID]" _
                        & ", [OrderItemType], [ItemUnitPrice]" _
                        & ", [ItemQuantity], [OrderItemWeight]" _
                        & ", [ProductPick], [PriceChangeReason]" _
                        & ", [OrderItemWeightBased], [InPickingList]" _
                        & ", [OrderItemNote], [OrderItemQuantity]" _
                        & ", [OrderDetailsID], [OrderItemPickInfo]" _
                        & ", [OrderItemStatusCode], [OrderItemReady]" _
                        & " FROM [OrdersDetails]"
            Using cnMain As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As SqlCommand = New SqlCommand(strCommand, cnMain)
                    cmMain.CommandTimeout = 15
                    Using adMain As SqlDataAdapter = New SqlDataAdapter(cmMain)
                        ' The table is created inside the Using block but is not disposed by it,
                        ' because it is handed to the caller.
                        dtReturn = New clsRalbetoDtOrdersDetails()
                        adMain.Fill(dtReturn)
                    End Using
                End Using
                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: " _
                    & "Error retrieving data from table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' strOrderBy is appended to the SQL text as is, since ORDER BY cannot be sent as a parameter.
    ''' The check limits it to a comma-separated list of column names, each optionally followed by
    ''' ASC or DESC. For example, "[OrderID] DESC, ProductID" passes, while any other word, quote,
    ''' semicolon, hyphen or parenthesis is refused.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtOrdersDetails
        Dim dtReturn As clsRalbetoDtOrdersDetails
        Try
            ' If(strOrderBy, String.Empty) tests a Nothing argument as an empty string, so IsMatch
            ' does not throw on a null input.
            If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then
                ' This ArgumentException is thrown inside the Try, so the generic Catch turns it
                ' into an ApplicationException with the ArgumentException as InnerException.
                ' Callers never receive the ArgumentException directly.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
            ' The text depends on the argument, so it is a variable rather than a Const. Only a
            ' string that passed the check above reaches OrderByTerm and then the SQL text.
            Dim strCommand As String = "SELECT [OrderID], [ProductID]" _
                        & ", [OrderItemType], [ItemUnitPrice]" _
                        & ", [ItemQuantity], [OrderItemWeight]" _
                        & ", [ProductPick], [PriceChangeReason]" _
                        & ", [OrderItemWeightBased], [InPickingList]" _
                        & ", [OrderItemNote], [OrderItemQuantity]" _
                        & ", [OrderDetailsID], [OrderItemPickInfo]" _
                        & ", [OrderItemStatusCode], [OrderItemReady]" _
                        & " FROM [OrdersDetails] ORDER BY " & OrderByTerm(strOrderBy)
            ' Connection handling matches GetDataTable: the connection is opened per call, closed
            ' on the normal path, and closed by End Using on failure.
            Using cnMain As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As SqlCommand = New SqlCommand(strCommand, cnMain)
                    cmMain.CommandTimeout = 15
                    Using adMain As SqlDataAdapter = New SqlDataAdapter(cmMain)
                        dtReturn = New clsRalbetoDtOrdersDetails()
                        adMain.Fill(dtReturn)
                    End Using
                End Using
                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: " _
                    & "Error retrieving data from table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns every row whose columns equal the given parameter values, combined with AND, and
    ''' every row when no parameters are given. An empty result is an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersDetails
        Dim dtReturn As clsRalbetoDtOrdersDetails
        Try
            Dim strCommand As String
            Dim splCurrent As SqlParameter
            Dim lstWhere As List(Of String) = New List(Of String)
            Const strCommandBody As String = "SELECT [OrderID], [ProductID]" _
                                & ", [OrderItemType], [ItemUnitPrice]" _
                                & ", [ItemQuantity], [OrderItemWeight]" _
                                & ", [ProductPick], [PriceChangeReason]" _
                                & ", [OrderItemWeightBased], [InPickingList]" _
                                & ", [OrderItemNote], [OrderItemQuantity]" _
                                & ", [OrderDetailsID], [OrderItemPickInfo]" _
                                & ", [OrderItemStatusCode], [OrderItemReady]" _
                                & " FROM [OrdersDetails]"
            strCommand = strCommandBody
            For Each splCurrent In aspParams
                If Not splCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splCurrent.ParameterName)
                End If
                ' Only equality is used here, even for strings, so % and _ in a value are matched
                ' as literal characters rather than as wildcards.
                lstWhere.Add("[" & splCurrent.ParameterName.Trim("@"c) & "] = " & splCurrent.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cnMain As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As SqlCommand = New SqlCommand(strCommand, cnMain)
                    cmMain.CommandTimeout = 15
                    ' The caller's parameter objects are attached here, as in the other ParamArray
                    ' methods.
                    cmMain.Parameters.AddRange(aspParams)
                    Using adMain As SqlDataAdapter = New SqlDataAdapter(cmMain)
                        dtReturn = New clsRalbetoDtOrdersDetails()
                        adMain.Fill(dtReturn)
                    End Using
                End Using
                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: " _
                    & "Error retrieving data from table ""OrdersDetails"": " _
                    & ex.Message, ex)
        End Try
        ' The returned table is not disposed here; the caller owns it.
        Return dtReturn
    End Function

#End Region

End Class
