' Inserts single rows into the OrdersDetails table through SqlClient, with one shared INSERT text
' of sixteen columns repeated in every method. The five methods differ in two ways. The first is
' where the values come from: separate arguments, or a clsRalbetoDrOrdersDetails row read by the
' FieldName constants. The second is who owns the connection: the method opens and disposes its
' own, uses an open connection from the caller, or uses the caller's connection and transaction.
' Every method rethrows a ThreadAbortException unchanged and wraps any other failure in an
' ApplicationException. The methods are Shared and keep no state between calls.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    '-------------------------------------------------------------------------------
    ' General Declarations
    '-------------------------------------------------------------------------------
    Public Const FieldNameOrderID As String = "OrderID"
    ''' <summary>
    ''' Each FieldName constant is paired with a FieldType constant naming the SqlDbType of that
    ''' column. The types match the ones passed to Parameters.Add in the insert methods. The
    ''' InsertManualKeys methods use the names as keys to read values out of the row they are given.
    ''' </summary>
    Public Const FieldTypeOrderID As System.Data.SqlDbType = System.Data.SqlDbType.Int
    Public Const FieldNameProductID As String = "ProductID"
    Public Const FieldTypeProductID As System.Data.SqlDbType = System.Data.SqlDbType.Int
    Public Const FieldNameOrderItemType As String = "OrderItemType"
    Public Const FieldTypeOrderItemType As System.Data.SqlDbType = System.Data.SqlDbType.VarChar
    Public Const FieldNameItemUnitPrice As String = "ItemUnitPrice"
    ''' <summary>
    ''' ItemUnitPrice, ItemQuantity and OrderItemWeight are all SQL money columns, so quantities and
    ''' weights are stored with money's four decimal places. For example, a weight of 1.25 is held
    ''' as 1.2500. A Decimal outside money's range makes the insert fail with the wrapped error
    ''' below.
    ''' </summary>
    Public Const FieldTypeItemUnitPrice As System.Data.SqlDbType = System.Data.SqlDbType.Money
    Public Const FieldNameItemQuantity As String = "ItemQuantity"
    Public Const FieldTypeItemQuantity As System.Data.SqlDbType = System.Data.SqlDbType.Money
    Public Const FieldNameOrderItemWeight As String = "OrderItemWeight"
    Public Const FieldTypeOrderItemWeight As System.Data.SqlDbType = System.Data.SqlDbType.Money
    Public Const FieldNameProductPick As String = "ProductPick"
    ''' <summary>
    ''' The Bit columns (ProductPick, OrderItemWeightBased, InPickingList and later OrderItemReady)
    ''' take .NET Boolean values, with True sent as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypeProductPick As System.Data.SqlDbType = System.Data.SqlDbType.Bit
    Public Const FieldNamePriceChangeReason As String = "PriceChangeReason"
    Public Const FieldTypePriceChangeReason As System.Data.SqlDbType = System.Data.SqlDbType.VarChar
    Public Const FieldNameOrderItemWeightBased As String = "OrderItemWeightBased"
    Public Const FieldTypeOrderItemWeightBased As System.Data.SqlDbType = System.Data.SqlDbType.Bit
    Public Const FieldNameInPickingList As String = "InPickingList"
    Public Const FieldTypeInPickingList As System.Data.SqlDbType = System.Data.SqlDbType.Bit
    Public Const FieldNameOrderItemNote As String = "OrderItemNote"
    Public Const FieldTypeOrderItemNote As System.Data.SqlDbType = System.Data.SqlDbType.VarChar

    ''' <summary>
    ''' The five columns from OrderItemQuantity to OrderItemReady are the ones the argument-based
    ''' Insert overloads accept as Nullable values or as strings that may be Nothing. Those
    ''' overloads send them as SQL NULL when absent.
    ''' </summary>
    Public Const FieldNameOrderItemQuantity As String = "OrderItemQuantity"
    Public Const FieldTypeOrderItemQuantity As System.Data.SqlDbType = System.Data.SqlDbType.Money
    Public Const FieldNameOrderDetailsID As String = "OrderDetailsID"
    Public Const FieldTypeOrderDetailsID As System.Data.SqlDbType = System.Data.SqlDbType.Int
    Public Const FieldNameOrderItemPickInfo As String = "OrderItemPickInfo"
    Public Const FieldTypeOrderItemPickInfo As System.Data.SqlDbType = System.Data.SqlDbType.VarChar
    Public Const FieldNameOrderItemStatusCode As String = "OrderItemStatusCode"
    Public Const FieldTypeOrderItemStatusCode As System.Data.SqlDbType = System.Data.SqlDbType.VarChar

    Public Const FieldNameOrderItemReady As String = "OrderItemReady"
    Public Const FieldTypeOrderItemReady As System.Data.SqlDbType = System.Data.SqlDbType.Bit


#Region " Insert Methods "

    '------------------------------------------------------------------------------------------------------------------
    ' Name: Insert
    ' Desc: This will insert a single record into the OrdersDetails table.
    '------------------------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Insert(ByVal intOrderID As Integer, ByVal intProductID As Integer, _
        ByVal strOrderItemType As String, ByVal decItemUnitPrice As Decimal, ByVal decItemQuantity As Decimal, _
        ByVal decOrderItemWeight As Decimal, ByVal blnProductPick As Boolean, _
        ByVal strPriceChangeReason As String, ByVal blnOrderItemWeightBased As Boolean, _
        ByVal blnInPickingList As Boolean, ByVal strOrderItemNote As String, _
        ByVal decOrderItemQuantity As System.Nullable(Of Decimal), ByVal intOrderDetailsID As System.Nullable(Of Integer), _
        ByVal strOrderItemPickInfo As String, ByVal strOrderItemStatusCode As String, _
        ByVal blnOrderItemReady As System.Nullable(Of Boolean))

        ' Any failure in this block, whether opening the connection, binding parameters or
        ' executing, ends in one of the two Catch clauses at the end of the method.
        Try

            ' The column list and the VALUES list correspond by position: the sixteen columns map
            ' in order to the sixteen placeholders. Adding or removing a column means changing
            ' both lists, and adding a matching parameter, in every method of this region, because
            ' each one repeats this text.
            Const strSql As String = "INSERT INTO [OrdersDetails] (" _
                    & "[OrderID], " _
                    & "[ProductID], " _
                    & "[OrderItemType], " _
                    & "[ItemUnitPrice], " _
                    & "[ItemQuantity], " _
                    & "[OrderItemWeight], " _
                    & "[ProductPick], " _
                    & "[PriceChangeReason], " _
                    & "[OrderItemWeightBased], " _
                    & "[InPickingList], " _
                    & "[OrderItemNote], " _
                    & "[OrderItemQuantity], " _
                    & "[OrderDetailsID], " _
                    & "[OrderItemPickInfo], " _
                    & "[OrderItemStatusCode], " _
                    & "[OrderItemReady]) " _
        & "VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, " _
                & "@OrderItemWeight, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, " _
                & "@InPickingList, @OrderItemNote, @OrderItemQuantity, @OrderDetailsID, " _
                & "@OrderItemPickInfo, @OrderItemStatusCode, @OrderItemReady)"

            ' A new connection is opened for each call and disposed at End Using. No transaction
            ' is used, so under SQL Server's autocommit the row is committed on its own as soon as
            ' ExecuteNonQuery returns.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' Fifteen seconds replaces the SqlCommand default of thirty. A statement that
                    ' runs longer raises a SqlException, which reaches the caller wrapped in the
                    ' ApplicationException below.
                    cmdCommand.CommandTimeout = 15
                    ' Parameters are matched to the placeholders by name, so the order of these
                    ' Add calls does not matter. Each name, however, must match its placeholder in
                    ' strSql exactly.
                    cmdCommand.Parameters.Add("@OrderID", System.Data.SqlDbType.Int).Value = intOrderID
                    cmdCommand.Parameters.Add("@ProductID", System.Data.SqlDbType.Int).Value = intProductID
                    ' OrderItemType, PriceChangeReason and OrderItemNote are bound as given, with
                    ' no Nothing check. SqlClient treats a parameter whose Value is Nothing as not
                    ' supplied, so the insert fails for a Nothing string here. Because no Size is
                    ' given, the VarChar size is taken from the string's length.
                    cmdCommand.Parameters.Add("@OrderItemType", System.Data.SqlDbType.VarChar).Value = strOrderItemType
                    cmdCommand.Parameters.Add("@ItemUnitPrice", System.Data.SqlDbType.Money).Value = decItemUnitPrice
                    cmdCommand.Parameters.Add("@ItemQuantity", System.Data.SqlDbType.Money).Value = decItemQuantity
                    cmdCommand.Parameters.Add("@OrderItemWeight", System.Data.SqlDbType.Money).Value = decOrderItemWeight
                    cmdCommand.Parameters.Add("@ProductPick", System.Data.SqlDbType.Bit).Value = blnProductPick
                    cmdCommand.Parameters.Add("@PriceChangeReason", System.Data.SqlDbType.VarChar).Value = strPriceChangeReason
                    cmdCommand.Parameters.Add("@OrderItemWeightBased", System.Data.SqlDbType.Bit).Value = blnOrderItemWeightBased
                    cmdCommand.Parameters.Add("@InPickingList", System.Data.SqlDbType.Bit).Value = blnInPickingList
                    cmdCommand.Parameters.Add("@OrderItemNote", System.Data.SqlDbType.VarChar).Value = strOrderItemNote
                    ' For a Nullable(Of Decimal), Is Nothing is True when HasValue is False. The
                    ' parameter then gets DBNull.Value and the column is stored as NULL. For
                    ' example, Nothing gives NULL in OrderItemQuantity, while 3.5 gives 3.5000.
                    If decOrderItemQuantity Is Nothing Then
                        cmdCommand.Parameters.Add("@OrderItemQuantity", System.Data.SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' Assigning the Nullable to the Object-typed Value boxes the underlying
                        ' Decimal, so the parameter receives a plain number rather than a Nullable
                        ' wrapper.
                        cmdCommand.Parameters.Add("@OrderItemQuantity", System.Data.SqlDbType.Money).Value = decOrderItemQuantity
                    End If
                    ' OrderDetailsID is always written by this statement. Passing Nothing stores
                    ' NULL in that column, and passing 42 stores 42.
                    If intOrderDetailsID Is Nothing Then
                        cmdCommand.Parameters.Add("@OrderDetailsID", System.Data.SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdCommand.Parameters.Add("@OrderDetailsID", System.Data.SqlDbType.Int).Value = intOrderDetailsID
                    End If
                    ' Only a Nothing reference becomes NULL. A zero-length string is not Nothing,
                    ' so it is sent and stored as an empty value rather than as NULL.
                    If strOrderItemPickInfo Is Nothing Then
                        cmdCommand.Parameters.Add("@OrderItemPickInfo", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdCommand.Parameters.Add("@OrderItemPickInfo", System.Data.SqlDbType.VarChar).Value = strOrderItemPickInfo
                    End If
                    If strOrderItemStatusCode Is Nothing Then
                        cmdCommand.Parameters.Add("@OrderItemStatusCode", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdCommand.Parameters.Add("@OrderItemStatusCode", System.Data.SqlDbType.VarChar).Value = strOrderItemStatusCode
                    End If
                    ' For a Nullable(Of Boolean), there are three outcomes: Nothing stores NULL,
                    ' True stores 1 and False stores 0.
                    If blnOrderItemReady Is Nothing Then
                        cmdCommand.Parameters.Add("@OrderItemReady", System.Data.SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdCommand.Parameters.Add("@OrderItemReady", System.Data.SqlDbType.Bit).Value = blnOrderItemReady
                    End If
                    ' The affected-row count returned by ExecuteNonQuery is not used. A constraint
                    ' or type violation raised by the server surfaces here as a SqlException.
                    cmdCommand.ExecuteNonQuery()
                End Using
                ' Close is reached only when the insert succeeds. On an exception, the Dispose at
                ' End Using still releases the connection back to the pool.
                scConnection.Close()
            End Using

        Catch ExThread As System.Threading.ThreadAbortException
            ' The abort is rethrown as it is, so it keeps its own type instead of being turned
            ' into the ApplicationException of the next Catch.
            Throw
        Catch Ex As System.Exception
            ' The original exception is kept as InnerException, and its message is appended to the
            ' prefix. Callers therefore catch ApplicationException and can read the SqlException,
            ' or other cause, from InnerException.
            Throw New System.ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " & Ex.Message, Ex)
        End Try

    End Sub
    '------------------------------------------------------------------------------------------------------------------
    ' End of Insert Method
    '------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------
    ' Name: InsertManualKeys
    ' Desc: This will insert a single record into the OrdersDetails table.
    '------------------------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrOrdersDetails)

        ' Builds the same sixteen-column INSERT as Insert but takes every value from the given
        ' row. As a result, the row must be able to return a value for each of the sixteen
        ' FieldName constants.
        Try

            Const strSql As String = "INSERT INTO [OrdersDetails] (" _
                    & "[OrderID], " _
                    & "[ProductID], " _
                    & "[OrderItemType], " _
                    & "[ItemUnitPrice], " _
                    & "[ItemQuantity], " _
                    & "[OrderItemWeight], " _
                    & "[ProductPick], " _
                    & "[PriceChangeReason], " _
                    & "[OrderItemWeightBased], " _
                    & "[InPickingList], " _
                    & "[OrderItemNote], " _
                    & "[OrderItemQuantity], " _
                    & "[OrderDetailsID], " _
                    & "[OrderItemPickInfo], " _
                    & "[OrderItemStatusCode], " _
                    & "[OrderItemReady]) " _
        & "VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, " _
                & "@OrderItemWeight, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, " _
                & "@InPickingList, @OrderItemNote, @OrderItemQuantity, @OrderDetailsID, " _
                & "@OrderItemPickInfo, @OrderItemStatusCode, @OrderItemReady)"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' Each value is read from the row by its column-name constant and bound
                    ' directly. The row, not this method, decides what is sent, including the
                    ' OrderDetailsID key.
                    cmdCommand.Parameters.Add("@OrderID", System.Data.SqlDbType.Int).Value = drRow(FieldNameOrderID)
                    cmdCommand.Parameters.Add("@ProductID", System.Data.SqlDbType.Int).Value = drRow(FieldNameProductID)
                    cmdCommand.Parameters.Add("@OrderItemType", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrderItemType)
                    cmdCommand.Parameters.Add("@ItemUnitPrice", System.Data.SqlDbType.Money).Value = drRow(FieldNameItemUnitPrice)
                    cmdCommand.Parameters.Add("@ItemQuantity", System.Data.SqlDbType.Money).Value = drRow(FieldNameItemQuantity)
                    cmdCommand.Parameters.Add("@OrderItemWeight", System.Data.SqlDbType.Money).Value = drRow(FieldNameOrderItemWeight)
                    cmdCommand.Parameters.Add("@ProductPick", System.Data.SqlDbType.Bit).Value = drRow(FieldNameProductPick)
                    cmdCommand.Parameters.Add("@PriceChangeReason", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamePriceChangeReason)
                    cmdCommand.Parameters.Add("@OrderItemWeightBased", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrderItemWeightBased)
                    cmdCommand.Parameters.Add("@InPickingList", System.Data.SqlDbType.Bit).Value = drRow(FieldNameInPickingList)
                    cmdCommand.Parameters.Add("@OrderItemNote", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrderItemNote)
                    ' Unlike Insert, these five columns are bound with no Nothing-to-DBNull step.
                    ' To store NULL, the row itself must return DBNull.Value for the column,
                    ' because a Nothing value counts as a parameter that was not supplied.
                    cmdCommand.Parameters.Add("@OrderItemQuantity", System.Data.SqlDbType.Money).Value = drRow(FieldNameOrderItemQuantity)
                    cmdCommand.Parameters.Add("@OrderDetailsID", System.Data.SqlDbType.Int).Value = drRow(FieldNameOrderDetailsID)
                    cmdCommand.Parameters.Add("@OrderItemPickInfo", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrderItemPickInfo)
                    cmdCommand.Parameters.Add("@OrderItemStatusCode", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrderItemStatusCode)
                    cmdCommand.Parameters.Add("@OrderItemReady", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrderItemReady)
                    ' Runs on the connection opened just above, without a transaction, so the row
                    ' is committed as soon as this call returns.
                    cmdCommand.ExecuteNonQuery()
                End Using
                ' As in Insert, Close runs only on success, and End Using disposes the connection
                ' on every path.
                scConnection.Close()
            End Using

        Catch ExThread As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            ' The message prefix names Insert rather than InsertManualKeys, so the text alone does
            ' not tell these two methods apart. The InnerException still carries the original
            ' cause.
            Throw New System.ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " & Ex.Message, Ex)
        End Try

    End Sub
    '------------------------------------------------------------------------------------------------------------------
    ' End of InsertManualKeys Method
    '------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------
    ' Name: Insert
    ' Desc: This will insert a single record into the OrdersDetails table.
    '------------------------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer, _
        ByVal strOrderItemType As String, ByVal decItemUnitPrice As Decimal, ByVal decItemQuantity As Decimal, _
        ByVal decOrderItemWeight As Decimal, ByVal blnProductPick As Boolean, _
        ByVal strPriceChangeReason As String, ByVal blnOrderItemWeightBased As Boolean, _
        ByVal blnInPickingList As Boolean, ByVal strOrderItemNote As String, _
        ByVal decOrderItemQuantity As System.Nullable(Of Decimal), ByVal intOrderDetailsID As System.Nullable(Of Integer), _
        ByVal strOrderItemPickInfo As String, ByVal strOrderItemStatusCode As String, _
        ByVal blnOrderItemReady As System.Nullable(Of Boolean))

        ' Takes the same arguments as the first Insert but runs on a connection that the caller
        ' supplies and keeps ownership of. This lets several inserts share one open connection.
        Try

            Const strSql As String = "INSERT INTO [OrdersDetails] (" _
                    & "[OrderID], " _
                    & "[ProductID], " _
                    & "[OrderItemType], " _
                    & "[ItemUnitPrice], " _
                    & "[ItemQuantity], " _
                    & "[OrderItemWeight], " _
                    & "[ProductPick], " _
                    & "[PriceChangeReason], " _
                    & "[OrderItemWeightBased], " _
                    & "[InPickingList], " _
                    & "[OrderItemNote], " _
                    & "[OrderItemQuantity], " _
                    & "[OrderDetailsID], " _
                    & "[OrderItemPickInfo], " _
                    & "[OrderItemStatusCode], " _
                    & "[OrderItemReady]) " _
        & "VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, " _
                & "@OrderItemWeight, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, " _
                & "@InPickingList, @OrderItemNote, @OrderItemQuantity, @OrderDetailsID, " _
                & "@OrderItemPickInfo, @OrderItemStatusCode, @OrderItemReady)"

            ' The command uses the caller's connection as it is: it is not opened here, and it
            ' must already be open or ExecuteNonQuery throws. If that connection has a pending
            ' local transaction, SqlClient refuses a command without one, so the transaction
            ' overload must be used instead.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@OrderID", System.Data.SqlDbType.Int).Value = intOrderID
                cmdCommand.Parameters.Add("@ProductID", System.Data.SqlDbType.Int).Value = intProductID
                cmdCommand.Parameters.Add("@OrderItemType", System.Data.SqlDbType.VarChar).Value = strOrderItemType
                cmdCommand.Parameters.Add("@ItemUnitPrice", System.Data.SqlDbType.Money).Value = decItemUnitPrice
                cmdCommand.Parameters.Add("@ItemQuantity", System.Data.SqlDbType.Money).Value = decItemQuantity
                cmdCommand.Parameters.Add("@OrderItemWeight", System.Data.SqlDbType.Money).Value = decOrderItemWeight
                cmdCommand.Parameters.Add("@ProductPick", System.Data.SqlDbType.Bit).Value = blnProductPick
                cmdCommand.Parameters.Add("@PriceChangeReason", System.Data.SqlDbType.VarChar).Value = strPriceChangeReason
                cmdCommand.Parameters.Add("@OrderItemWeightBased", System.Data.SqlDbType.Bit).Value = blnOrderItemWeightBased
                cmdCommand.Parameters.Add("@InPickingList", System.Data.SqlDbType.Bit).Value = blnInPickingList
                cmdCommand.Parameters.Add("@OrderItemNote", System.Data.SqlDbType.VarChar).Value = strOrderItemNote
                ' The same Nothing-to-DBNull handling as the first Insert is applied to the five
                ' nullable columns.
                If decOrderItemQuantity Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderItemQuantity", System.Data.SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderItemQuantity", System.Data.SqlDbType.Money).Value = decOrderItemQuantity
                End If
                If intOrderDetailsID Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderDetailsID", System.Data.SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderDetailsID", System.Data.SqlDbType.Int).Value = intOrderDetailsID
                End If
                If strOrderItemPickInfo Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderItemPickInfo", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderItemPickInfo", System.Data.SqlDbType.VarChar).Value = strOrderItemPickInfo
                End If
                If strOrderItemStatusCode Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderItemStatusCode", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderItemStatusCode", System.Data.SqlDbType.VarChar).Value = strOrderItemStatusCode
                End If
                If blnOrderItemReady Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderItemReady", System.Data.SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderItemReady", System.Data.SqlDbType.Bit).Value = blnOrderItemReady
                End If
                ' The connection is neither closed nor disposed here. The caller remains
                ' responsible for it after this method returns or throws.
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch ExThread As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " & Ex.Message, Ex)
        End Try

    End Sub
    '------------------------------------------------------------------------------------------------------------------
    ' End of Insert Method
    '------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------
    ' Name: InsertManualKeys
    ' Desc: This will insert a single record into the OrdersDetails table.
    '------------------------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrOrdersDetails)

        ' Combines the row-based binding of InsertManualKeys with a caller-owned connection. The
        ' connection must be open, and this method leaves it open when it finishes.
        Try

            Const strSql As String = "INSERT INTO [OrdersDetails] (" _
                    & "[OrderID], " _
                    & "[ProductID], " _
                    & "[OrderItemType], " _
                    & "[ItemUnitPrice], " _
                    & "[ItemQuantity], " _
                    & "[OrderItemWeight], " _
                    & "[ProductPick], " _
                    & "[PriceChangeReason], " _
                    & "[OrderItemWeightBased], " _
                    & "[InPickingList], " _
                    & "[OrderItemNote], " _
                    & "[OrderItemQuantity], " _
                    & "[OrderDetailsID], " _
                    & "[OrderItemPickInfo], " _
                    & "[OrderItemStatusCode], " _
                    & "[OrderItemReady]) " _
        & "VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, " _
                & "@OrderItemWeight, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, " _
                & "@InPickingList, @OrderItemNote, @OrderItemQuantity, @OrderDetailsID, " _
                & "@OrderItemPickInfo, @OrderItemStatusCode, @OrderItemReady)"

            ' Only the command is disposed at End Using. The connection passed in stays open for
            ' further calls by the caller.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@OrderID", System.Data.SqlDbType.Int).Value = drRow(FieldNameOrderID)
                cmdCommand.Parameters.Add("@ProductID", System.Data.SqlDbType.Int).Value = drRow(FieldNameProductID)
                cmdCommand.Parameters.Add("@OrderItemType", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrderItemType)
                cmdCommand.Parameters.Add("@ItemUnitPrice", System.Data.SqlDbType.Money).Value = drRow(FieldNameItemUnitPrice)
                cmdCommand.Parameters.Add("@ItemQuantity", System.Data.SqlDbType.Money).Value = drRow(FieldNameItemQuantity)
                cmdCommand.Parameters.Add("@OrderItemWeight", System.Data.SqlDbType.Money).Value = drRow(FieldNameOrderItemWeight)
                cmdCommand.Parameters.Add("@ProductPick", System.Data.SqlDbType.Bit).Value = drRow(FieldNameProductPick)
                cmdCommand.Parameters.Add("@PriceChangeReason", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamePriceChangeReason)
                cmdCommand.Parameters.Add("@OrderItemWeightBased", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrderItemWeightBased)
                cmdCommand.Parameters.Add("@InPickingList", System.Data.SqlDbType.Bit).Value = drRow(FieldNameInPickingList)
                cmdCommand.Parameters.Add("@OrderItemNote", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrderItemNote)
                ' As in the other InsertManualKeys method, the row must return DBNull.Value for a
                ' missing quantity, detail ID, pick info, status code or ready flag.
                cmdCommand.Parameters.Add("@OrderItemQuantity", System.Data.SqlDbType.Money).Value = drRow(FieldNameOrderItemQuantity)
                cmdCommand.Parameters.Add("@OrderDetailsID", System.Data.SqlDbType.Int).Value = drRow(FieldNameOrderDetailsID)
                cmdCommand.Parameters.Add("@OrderItemPickInfo", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrderItemPickInfo)
                cmdCommand.Parameters.Add("@OrderItemStatusCode", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrderItemStatusCode)
                cmdCommand.Parameters.Add("@OrderItemReady", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrderItemReady)
                ' With no transaction on the command, the row is committed when this call
                ' completes, unless the caller's connection is inside a transaction, in which case
                ' the command is rejected as described for the connection overload of Insert.
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch ExThread As System.Threading.ThreadAbortException
            Throw
        Catch Ex As System.Exception
            ' The connection is not closed on failure, so the caller can keep using it or dispose
            ' it.
            Throw New System.ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " & Ex.Message, Ex)
        End Try

    End Sub
    '------------------------------------------------------------------------------------------------------------------
    ' End of InsertManualKeys Method
    '------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------
    ' Name: Insert
    ' Desc: This will insert a single record into the OrdersDetails table.
    '------------------------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strOrderItemType As String, _
        ByVal decItemUnitPrice As Decimal, ByVal decItemQuantity As Decimal, _
        ByVal decOrderItemWeight As Decimal, ByVal blnProductPick As Boolean, _
        ByVal strPriceChangeReason As String, ByVal blnOrderItemWeightBased As Boolean, _
        ByVal blnInPickingList As Boolean, ByVal strOrderItemNote As String, _
        ByVal decOrderItemQuantity As System.Nullable(Of Decimal), ByVal intOrderDetailsID As System.Nullable(Of Integer), _
        ByVal strOrderItemPickInfo As String, ByVal strOrderItemStatusCode As String, _
        ByVal blnOrderItemReady As System.Nullable(Of Boolean))

        ' The only overload that takes a transaction. Use it when this insert must commit or roll
        ' back together with other statements run by the caller on the same connection.
        Try

            Const strSql As String = "INSERT INTO [OrdersDetails] (" _
                    & "[OrderID], " _
                    & "[ProductID], " _
                    & "[OrderItemType], " _
                    & "[ItemUnitPrice], " _
                    & "[ItemQuantity], " _
                    & "[OrderItemWeight], " _
                    & "[ProductPick], " _
                    & "[PriceChangeReason], " _
                    & "[OrderItemWeightBased], " _
                    & "[InPickingList], " _
                    & "[OrderItemNote], " _
                    & "[OrderItemQuantity], " _
                    & "[OrderDetailsID], " _
                    & "[OrderItemPickInfo], " _
                    & "[OrderItemStatusCode], " _
                    & "[OrderItemReady]) " _
        & "VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, " _
                & "@OrderItemWeight, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, " _
                & "@InPickingList, @OrderItemNote, @OrderItemQuantity, @OrderDetailsID, " _
                & "@OrderItemPickInfo, @OrderItemStatusCode, @OrderItemReady)"

            ' The command is enlisted in stTransaction. That transaction must have been started on
            ' scConnection, or SqlClient throws before the insert runs. The connection must also
            ' be open, since it is never opened here.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.Add("@OrderID", System.Data.SqlDbType.Int).Value = intOrderID
                cmdCommand.Parameters.Add("@ProductID", System.Data.SqlDbType.Int).Value = intProductID
                cmdCommand.Parameters.Add("@OrderItemType", System.Data.SqlDbType.VarChar).Value = strOrderItemType
                cmdCommand.Parameters.Add("@ItemUnitPrice", System.Data.SqlDbType.Money).Value = decItemUnitPrice
                cmdCommand.Parameters.Add("@ItemQuantity", System.Data.SqlDbType.Money).Value = decItemQuantity
                cmdCommand.Parameters.Add("@OrderItemWeight", System.Data.SqlDbType.Money).Value = decOrderItemWeight
                cmdCommand.Parameters.Add("@ProductPick", System.Data.SqlDbType.Bit).Value = blnProductPick
                cmdCommand.Parameters.Add("@PriceChangeReason", System.Data.SqlDbType.VarChar).Value = strPriceChangeReason
                cmdCommand.Parameters.Add("@OrderItemWeightBased", System.Data.SqlDbType.Bit).Value = blnOrderItemWeightBased
                cmdCommand.Parameters.Add("@InPickingList", System.Data.SqlDbType.Bit).Value = blnInPickingList
                cmdCommand.Parameters.Add("@OrderItemNote", System.Data.SqlDbType.VarChar).Value = strOrderItemNote
                ' The same Nothing-to-DBNull handling as the other argument-based overloads is
                ' applied to the five nullable columns.
                If decOrderItemQuantity Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderItemQuantity", System.Data.SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderItemQuantity", System.Data.SqlDbType.Money).Value = decOrderItemQuantity
                End If
                If intOrderDetailsID Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderDetailsID", System.Data.SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderDetailsID", System.Data.SqlDbType.Int).Value = intOrderDetailsID
                End If
                If strOrderItemPickInfo Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderItemPickInfo", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderItemPickInfo", System.Data.SqlDbType.VarChar).Value = strOrderItemPickInfo
                End If
                If strOrderItemStatusCode Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderItemStatusCode", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderItemStatusCode", System.Data.SqlDbType.VarChar).Value = strOrderItemStatusCode
                End If
                If blnOrderItemReady Is Nothing Then
                    cmdCommand.Parameters.Add("@OrderItemReady", System.Data.SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@OrderItemReady", System.Data.SqlDbType.Bit).Value = blnOrderItemReady
                End If
                ' The row becomes permanent only when the caller commits stTransaction. A rollback
                ' by the caller removes it together with the rest of the transaction's work.
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch ExThread As System.Threading.ThreadAbortException
            ' A thread abort passes through unchanged, and the transaction stays in whatever state
            ' the caller left it.
            Throw
        Catch Ex As System.Exception
            ' The transaction is not rolled back here on failure. The wrapped exception reaches
            ' the caller, who decides whether to roll back or to continue with the transaction.
            Throw New System.ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " & Ex.Message, Ex)
        End Try

    End Sub
    '------------------------------------------------------------------------------------------------------------------
    ' End of Insert Method
    '------------------------------------------------------------------------------------------------------------------

#End Region


End Class
