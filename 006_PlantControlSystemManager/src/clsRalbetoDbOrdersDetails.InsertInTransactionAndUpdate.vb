' Writes rows of the OrdersDetails table through SqlClient commands: one insert that takes every
' column, key columns included, from a typed row, and a family of Update overloads that rewrite
' columns of the row matched by the OrderID and ProductID pair. Column values come from typed
' arguments, from the row object indexed by this class's field-name constants, or from
' caller-built SqlParameter objects whose names become the SET list. Overloads without a
' connection argument open and dispose their own connection from
' Connection.RalbetoConnectionString, while the others run on the caller's connection. Only the
' insert also takes a transaction, so commit or rollback stays with the caller. Every method
' rethrows ThreadAbortException unchanged and wraps any other failure in an ApplicationException
' that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

  ''' <summary>Insert table to database.</summary>
  ''' <param name="drRow">Table row to be inserted.</param>
  ''' <remarks></remarks>
  ''' <exception cref="ApplicationException">Thrown if any errors occured.</exception>
  Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As PlantControlSystemManager.clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails)

    ' The command runs on the caller's connection and transaction, and neither is opened, closed,
    ' committed or rolled back here. The connection must therefore already be open, and the caller
    ' decides whether the insert is kept.
    Try

      ' perform the insert
      Const strSql As String = "INSERT INTO [OrdersDetails] ([OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady]) VALUES (@OrderID, @ProductID, @OrderItemType, @ItemUnitPrice, @ItemQuantity, @OrderItemWeight, @ProductPick, @PriceChangeReason, @OrderItemWeightBased, @InPickingList, @OrderItemNote, @OrderItemQuantity, @OrderDetailsID, @OrderItemPickInfo, @OrderItemStatusCode, @OrderItemReady)"

      ' initialize command and parameters
      Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        ' set command timeout
        cmdInsert.CommandTimeout = 15

        ' populate the SqlParameterCollection collection of this SqlCommand with data
        cmdInsert.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
        ' OrderID and ProductID are inserted exactly as the row holds them; nothing in this method
        ' generates or checks them. Every value is read through the row indexer and passed as is,
        ' so a DBNull.Value held in the row is written as SQL NULL.
        cmdInsert.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(FieldNameProductID)
        cmdInsert.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemType)
        ' The Money-typed values (price, quantity, weight and later OrderItemQuantity) are
        ' converted by the provider when the command runs. A row value that cannot convert fails
        ' at that point and is reported through the wrapping handler below.
        cmdInsert.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = drRow(FieldNameItemUnitPrice)
        cmdInsert.Parameters.Add("@ItemQuantity", SqlDbType.Money).Value = drRow(FieldNameItemQuantity)
        cmdInsert.Parameters.Add("@OrderItemWeight", SqlDbType.Money).Value = drRow(FieldNameOrderItemWeight)
        ' ProductPick, OrderItemWeightBased, InPickingList and OrderItemReady are all sent as Bit,
        ' taking the row's Boolean flags.
        cmdInsert.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = drRow(FieldNameProductPick)
        cmdInsert.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = drRow(FieldNamePriceChangeReason)
        cmdInsert.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = drRow(FieldNameOrderItemWeightBased)
        cmdInsert.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = drRow(FieldNameInPickingList)
        cmdInsert.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemNote)
        cmdInsert.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = drRow(FieldNameOrderItemQuantity)
        ' OrderDetailsID is inserted from the row as well, so the caller supplies it together with
        ' the two key columns.
        cmdInsert.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = drRow(FieldNameOrderDetailsID)
        cmdInsert.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemPickInfo)
        cmdInsert.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemStatusCode)
        ' The row count from ExecuteNonQuery is not used. Any server error surfaces only as the
        ' wrapped ApplicationException.
        cmdInsert.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = drRow(FieldNameOrderItemReady)

        ' execute command
        cmdInsert.ExecuteNonQuery()

      End Using

    Catch threadEx As System.Threading.ThreadAbortException
      ' pass this type of Exception on unchanged

      Throw

    Catch ex As Exception
      ' throw exception with message
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.Insert: Error inserting record to table ""OrdersDetails"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>Update record in database.</summary>
  ''' <remarks></remarks>
  ''' <exception cref="ApplicationException">Thrown if any errors occured.</exception>
  Friend Shared Sub Update(ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strOrderItemType As String, ByVal decItemUnitPrice As Decimal, ByVal decItemQuantity As Decimal, ByVal decOrderItemWeight As Decimal, ByVal blnProductPick As Boolean, ByVal strPriceChangeReason As String, ByVal blnOrderItemWeightBased As Boolean, ByVal blnInPickingList As Boolean, ByVal strOrderItemNote As String, ByVal decOrderItemQuantity As Nullable(Of Decimal), ByVal intOrderDetailsID As Nullable(Of Integer), ByVal strOrderItemPickInfo As String, ByVal strOrderItemStatusCode As String, ByVal blnOrderItemReady As Nullable(Of Boolean))

    ' Opens a private connection for this one statement and attaches no transaction, so the change
    ' stands on its own and cannot be rolled back together with other writes. OrderID and
    ' ProductID appear only in the WHERE clause, so a row's key is never changed here. If no row
    ' matches, zero rows are affected, the discarded count hides this and no error is raised.
    Try

      ' update the table
      Const strSql As String = "UPDATE [OrdersDetails] SET [OrderItemType] = @OrderItemType, [ItemUnitPrice] = @ItemUnitPrice, [ItemQuantity] = @ItemQuantity, [OrderItemWeight] = @OrderItemWeight, [ProductPick] = @ProductPick, [PriceChangeReason] = @PriceChangeReason, [OrderItemWeightBased] = @OrderItemWeightBased, [InPickingList] = @InPickingList, [OrderItemNote] = @OrderItemNote, [OrderItemQuantity] = @OrderItemQuantity, [OrderDetailsID] = @OrderDetailsID, [OrderItemPickInfo] = @OrderItemPickInfo, [OrderItemStatusCode] = @OrderItemStatusCode, [OrderItemReady] = @OrderItemReady WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

      ' initialize connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        ' open connection
        scConnection.Open()

        ' initialize command and parameters
        Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)

          ' set command timeout
          cmdUpdate.CommandTimeout = 15

          ' populate the SqlParameterCollection collection of this SqlCommand with data
          cmdUpdate.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
          ' The two integer arguments are the only values used to choose the target row.
          cmdUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
          ' OrderItemType, PriceChangeReason and OrderItemNote are assigned as given. Unlike the
          ' pick info and status code below, a Nothing here is not converted to DBNull.Value.
          cmdUpdate.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = strOrderItemType
          cmdUpdate.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = decItemUnitPrice
          cmdUpdate.Parameters.Add("@ItemQuantity", SqlDbType.Money).Value = decItemQuantity
          cmdUpdate.Parameters.Add("@OrderItemWeight", SqlDbType.Money).Value = decOrderItemWeight
          cmdUpdate.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = blnProductPick
          cmdUpdate.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = strPriceChangeReason
          cmdUpdate.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = blnOrderItemWeightBased
          cmdUpdate.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = blnInPickingList
          cmdUpdate.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = strOrderItemNote
          ' An empty Nullable is written as SQL NULL through DBNull.Value. Otherwise the boxed
          ' Nullable carries its underlying Decimal, so a value of 2.5 is sent as 2.5.
          If Not decOrderItemQuantity.HasValue Then
            cmdUpdate.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = DBNull.Value
          Else
            cmdUpdate.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = decOrderItemQuantity
          End If
          ' The Integer detail ID uses the same mapping: no value clears the column, and a value
          ' such as 17 is stored as 17.
          If Not intOrderDetailsID.HasValue Then
            cmdUpdate.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = DBNull.Value
          Else
            cmdUpdate.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = intOrderDetailsID
          End If
          ' Strings are tested with Is Nothing only. An empty string is not Nothing, so it is
          ' stored as an empty string rather than NULL.
          If strOrderItemPickInfo Is Nothing Then
            cmdUpdate.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmdUpdate.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = strOrderItemPickInfo
          End If
          If strOrderItemStatusCode Is Nothing Then
            cmdUpdate.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmdUpdate.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = strOrderItemStatusCode
          End If
          ' A Nullable Boolean gives three outcomes: no value writes NULL, True writes 1 and False
          ' writes 0 into the Bit column.
          If Not blnOrderItemReady.HasValue Then
            cmdUpdate.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = DBNull.Value
          Else
            cmdUpdate.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = blnOrderItemReady
          End If

          ' execute command
          cmdUpdate.ExecuteNonQuery()

        End Using

        ' close connection
        scConnection.Close()

      End Using

    Catch threadEx As System.Threading.ThreadAbortException
      ' pass this type of Exception on unchanged

      Throw

    Catch ex As Exception
      ' throw exception with message
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: Error updating record in table ""OrdersDetails"": " & ex.Message, ex)

    End Try

  End Sub
  ''' <summary>
  ''' Row-based counterpart of the typed Update that opens its own connection and reads every value
  ''' from the row with the field-name constants. It needs no Nothing checks, because a DBNull.Value
  ''' held in the row already reaches the server as NULL.
  ''' </summary>
  Friend Shared Sub Update(ByVal drRow As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails)

    ' The row's OrderID and ProductID select the record in the WHERE clause. Changing them in the
    ' row retargets the update rather than altering the stored key.
    Try

      ' update the table
      Const strSql As String = "UPDATE [OrdersDetails] SET [OrderItemType] = @OrderItemType, [ItemUnitPrice] = @ItemUnitPrice, [ItemQuantity] = @ItemQuantity, [OrderItemWeight] = @OrderItemWeight, [ProductPick] = @ProductPick, [PriceChangeReason] = @PriceChangeReason, [OrderItemWeightBased] = @OrderItemWeightBased, [InPickingList] = @InPickingList, [OrderItemNote] = @OrderItemNote, [OrderItemQuantity] = @OrderItemQuantity, [OrderDetailsID] = @OrderDetailsID, [OrderItemPickInfo] = @OrderItemPickInfo, [OrderItemStatusCode] = @OrderItemStatusCode, [OrderItemReady] = @OrderItemReady WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

      ' initialize connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        ' open connection
        scConnection.Open()

        ' initialize command and parameters
        Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)

          ' set command timeout
          cmdUpdate.CommandTimeout = 15

          ' populate the SqlParameterCollection collection of this SqlCommand with data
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
          ' The nullable columns depend on the row holding DBNull.Value for a missing value; no
          ' conversion is done here.
          cmdUpdate.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = drRow(FieldNameOrderItemQuantity)
          cmdUpdate.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = drRow(FieldNameOrderDetailsID)
          cmdUpdate.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemPickInfo)
          cmdUpdate.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemStatusCode)
          cmdUpdate.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = drRow(FieldNameOrderItemReady)

          ' execute command
          cmdUpdate.ExecuteNonQuery()

        End Using

        ' close connection
        scConnection.Close()

      End Using

    Catch threadEx As System.Threading.ThreadAbortException
      ' pass this type of Exception on unchanged

      Throw

    Catch ex As Exception
      ' throw exception with message
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: Error updating record in table ""OrdersDetails"": " & ex.Message, ex)

    End Try

  End Sub
  ''' <summary>
  ''' Updates only the columns named by the given parameters on the row chosen by the two key
  ''' arguments. Each parameter name with its '@' removed is taken as the column name. Like the
  ''' other connectionless overloads, it opens its own connection and attaches no transaction.
  ''' </summary>
  Friend Shared Sub Update(ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Dim strSql As String

    ' get portions of the SQL: SET and WHERE clauses
    Dim colStSqlComponents = New List(Of String)
    ' A name without the leading '@' throws inside this Try, so the generic handler below wraps it
    ' once more. The caller then sees the "clsRalbetoDbOrdersDetails.Update: Error updating
    ' record" prefix followed by the missing-'@' message.
    Try

      ' add parameters
      For Each spParameter In aspParams

        ' check parameter name
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

        ' save update parameter
        colStSqlComponents.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)

      Next spParameter

      ' build SQL query
      strSql = "UPDATE [OrdersDetails] SET {0} WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"
      ' For example, parameters @ItemQuantity and @OrderItemReady give "UPDATE [OrdersDetails] SET
      ' [ItemQuantity] = @ItemQuantity, [OrderItemReady] = @OrderItemReady WHERE [OrderID] =
      ' @OrderID AND [ProductID] = @ProductID". With no parameters the SET list is empty, the
      ' server rejects the statement, and the failure arrives as a wrapped ApplicationException.
      strSql = String.Format(strSql, String.Join(", ", colStSqlComponents.ToArray))

      ' initialize connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        ' open connection
        scConnection.Open()

        ' initialize command and parameters
        Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)

          ' set command timeout
          cmdUpdate.CommandTimeout = 15

          ' populate the SqlParameterCollection collection of this SqlCommand with data
          cmdUpdate.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
          ' The key values come only from the two integer arguments, and the caller's array
          ' supplies just the SET columns. AddRange then puts the caller's own SqlParameter
          ' objects into this command's collection. ADO.NET lets a parameter belong to only one
          ' collection, so each call needs parameters not already held by another command.
          cmdUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID

          ' add parameters
          cmdUpdate.Parameters.AddRange(aspParams)

          ' execute command
          cmdUpdate.ExecuteNonQuery()

        End Using

        ' close connection
        scConnection.Close()

      End Using

    Catch threadEx As System.Threading.ThreadAbortException
      ' pass this type of Exception on unchanged

      Throw

    Catch ex As Exception
      ' throw exception with message
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: Error updating record in table ""OrdersDetails"": " & ex.Message, ex)

    End Try

  End Sub
  ''' <summary>
  ''' Uses the same statement and NULL mapping as the first typed Update, but runs on the caller's
  ''' connection. That connection must already be open and is neither opened nor closed here. No
  ''' transaction is attached to the command.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal strOrderItemType As String, ByVal decItemUnitPrice As Decimal, ByVal decItemQuantity As Decimal, ByVal decOrderItemWeight As Decimal, ByVal blnProductPick As Boolean, ByVal strPriceChangeReason As String, ByVal blnOrderItemWeightBased As Boolean, ByVal blnInPickingList As Boolean, ByVal strOrderItemNote As String, ByVal decOrderItemQuantity As Nullable(Of Decimal), ByVal intOrderDetailsID As Nullable(Of Integer), ByVal strOrderItemPickInfo As String, ByVal strOrderItemStatusCode As String, ByVal blnOrderItemReady As Nullable(Of Boolean))

    ' The connection is not in a Using block here, so its lifetime stays with the caller and it
    ' remains open after this returns or throws.
    Try

      ' update the table
      Const strSql As String = "UPDATE [OrdersDetails] SET [OrderItemType] = @OrderItemType, [ItemUnitPrice] = @ItemUnitPrice, [ItemQuantity] = @ItemQuantity, [OrderItemWeight] = @OrderItemWeight, [ProductPick] = @ProductPick, [PriceChangeReason] = @PriceChangeReason, [OrderItemWeightBased] = @OrderItemWeightBased, [InPickingList] = @InPickingList, [OrderItemNote] = @OrderItemNote, [OrderItemQuantity] = @OrderItemQuantity, [OrderDetailsID] = @OrderDetailsID, [OrderItemPickInfo] = @OrderItemPickInfo, [OrderItemStatusCode] = @OrderItemStatusCode, [OrderItemReady] = @OrderItemReady WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

      ' initialize command and parameters
      Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)

        ' set command timeout
        cmdUpdate.CommandTimeout = 15

        ' populate the SqlParameterCollection collection of this SqlCommand with data
        cmdUpdate.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
        cmdUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
        ' As in the connectionless typed overload, these three strings are passed through without
        ' any Nothing check.
        cmdUpdate.Parameters.Add("@OrderItemType", SqlDbType.VarChar).Value = strOrderItemType
        cmdUpdate.Parameters.Add("@ItemUnitPrice", SqlDbType.Money).Value = decItemUnitPrice
        cmdUpdate.Parameters.Add("@ItemQuantity", SqlDbType.Money).Value = decItemQuantity
        cmdUpdate.Parameters.Add("@OrderItemWeight", SqlDbType.Money).Value = decOrderItemWeight
        cmdUpdate.Parameters.Add("@ProductPick", SqlDbType.Bit).Value = blnProductPick
        cmdUpdate.Parameters.Add("@PriceChangeReason", SqlDbType.VarChar).Value = strPriceChangeReason
        cmdUpdate.Parameters.Add("@OrderItemWeightBased", SqlDbType.Bit).Value = blnOrderItemWeightBased
        cmdUpdate.Parameters.Add("@InPickingList", SqlDbType.Bit).Value = blnInPickingList
        cmdUpdate.Parameters.Add("@OrderItemNote", SqlDbType.VarChar).Value = strOrderItemNote
        ' Missing values become DBNull.Value, exactly as in the connectionless typed overload. The
        ' present value is sent otherwise.
        If Not decOrderItemQuantity.HasValue Then
          cmdUpdate.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = DBNull.Value
        Else
          cmdUpdate.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = decOrderItemQuantity
        End If
        If Not intOrderDetailsID.HasValue Then
          cmdUpdate.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdUpdate.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = intOrderDetailsID
        End If
        ' Only Nothing becomes NULL; an empty string is stored as an empty string.
        If strOrderItemPickInfo Is Nothing Then
          cmdUpdate.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdUpdate.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = strOrderItemPickInfo
        End If
        If strOrderItemStatusCode Is Nothing Then
          cmdUpdate.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdUpdate.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = strOrderItemStatusCode
        End If
        ' No value writes NULL, True writes 1 and False writes 0.
        If Not blnOrderItemReady.HasValue Then
          cmdUpdate.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdUpdate.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = blnOrderItemReady
        End If

        ' execute command
        cmdUpdate.ExecuteNonQuery()

      End Using

    Catch threadEx As System.Threading.ThreadAbortException
      ' pass this type of Exception on unchanged

      Throw

    Catch ex As Exception
      ' throw exception with message
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: Error updating record in table ""OrdersDetails"": " & ex.Message, ex)

    End Try

  End Sub
  ''' <summary>
  ''' Caller-connection form of the row-based Update. Values come straight from the row, the row's
  ''' key pair chooses the target, and the open connection is left open for the caller.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDbOrdersDetails.clsRalbetoDrOrdersDetails)

    ' No transaction is attached, and the connection's state is left exactly as the caller
    ' provided it.
    Try

      ' update the table
      Const strSql As String = "UPDATE [OrdersDetails] SET [OrderItemType] = @OrderItemType, [ItemUnitPrice] = @ItemUnitPrice, [ItemQuantity] = @ItemQuantity, [OrderItemWeight] = @OrderItemWeight, [ProductPick] = @ProductPick, [PriceChangeReason] = @PriceChangeReason, [OrderItemWeightBased] = @OrderItemWeightBased, [InPickingList] = @InPickingList, [OrderItemNote] = @OrderItemNote, [OrderItemQuantity] = @OrderItemQuantity, [OrderDetailsID] = @OrderDetailsID, [OrderItemPickInfo] = @OrderItemPickInfo, [OrderItemStatusCode] = @OrderItemStatusCode, [OrderItemReady] = @OrderItemReady WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

      ' initialize command and parameters
      Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)

        ' set command timeout
        cmdUpdate.CommandTimeout = 15

        ' populate the SqlParameterCollection collection of this SqlCommand with data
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
        ' A DBNull.Value stored in the row for any nullable column is written as SQL NULL without
        ' further mapping.
        cmdUpdate.Parameters.Add("@OrderItemQuantity", SqlDbType.Money).Value = drRow(FieldNameOrderItemQuantity)
        cmdUpdate.Parameters.Add("@OrderDetailsID", SqlDbType.Int).Value = drRow(FieldNameOrderDetailsID)
        cmdUpdate.Parameters.Add("@OrderItemPickInfo", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemPickInfo)
        cmdUpdate.Parameters.Add("@OrderItemStatusCode", SqlDbType.VarChar).Value = drRow(FieldNameOrderItemStatusCode)
        cmdUpdate.Parameters.Add("@OrderItemReady", SqlDbType.Bit).Value = drRow(FieldNameOrderItemReady)

        ' execute command
        cmdUpdate.ExecuteNonQuery()

      End Using

    Catch threadEx As System.Threading.ThreadAbortException
      ' pass this type of Exception on unchanged

      Throw

    Catch ex As Exception
      ' throw exception with message
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: Error updating record in table ""OrdersDetails"": " & ex.Message, ex)

    End Try

  End Sub
  ''' <summary>
  ''' Caller-connection form of the column-list Update. It builds the same SET list from the
  ''' parameter names and runs on the caller's open connection without a transaction.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Dim strSql As String

    ' get portions of the SQL: SET and WHERE clauses
    Dim colStSqlComponents = New List(Of String)
    ' The '@' check runs for every parameter before any SQL is sent, so one bad name aborts the
    ' whole call with nothing written.
    Try

      ' add parameters
      For Each spParameter In aspParams

        ' check parameter name
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

        ' save update parameter
        colStSqlComponents.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)

      Next spParameter

      ' build SQL query
      strSql = "UPDATE [OrdersDetails] SET {0} WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"
      ' String.Join separates the SET items with ", ". A single parameter @OrderItemNote yields
      ' "SET [OrderItemNote] = @OrderItemNote WHERE [OrderID] = @OrderID AND [ProductID] =
      ' @ProductID".
      strSql = String.Format(strSql, String.Join(", ", colStSqlComponents.ToArray))

      ' initialize command and parameters
      Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)

        ' set command timeout
        cmdUpdate.CommandTimeout = 15

        ' populate the SqlParameterCollection collection of this SqlCommand with data
        cmdUpdate.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
        ' As in the other column-list overload, AddRange moves the caller's parameter objects into
        ' this command's collection. The count of changed rows is discarded, so a key pair that
        ' matches nothing passes silently.
        cmdUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID

        ' add parameters
        cmdUpdate.Parameters.AddRange(aspParams)

        ' execute command
        cmdUpdate.ExecuteNonQuery()

      End Using

    Catch threadEx As System.Threading.ThreadAbortException
      ' pass this type of Exception on unchanged

      Throw

    Catch ex As Exception
      ' throw exception with message
      Throw New ApplicationException("clsRalbetoDbOrdersDetails.Update: Error updating record in table ""OrdersDetails"": " & ex.Message, ex)

    End Try

  End Sub

End Class
