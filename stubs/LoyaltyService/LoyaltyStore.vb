' Stands in for the loyalty service's own work behind its HTTP calls (see Program.vb): one store
' with its point balance and multiplier, its staff accounts, their sessions and the store's orders.
Imports System.Collections.Specialized
Imports System.Globalization
Imports System.Text.Json.Nodes

''' <summary>An answer other than 2xx: the HTTP status and the error body.</summary>
Public Class ServiceException
    Inherits Exception
    Public ReadOnly Status As Integer
    Public ReadOnly Body As JsonNode

    ''' <summary>The CallResult form: {"success":false,"error_code":...,"errors":[...]}.</summary>
    Public Sub New(intStatus As Integer, strCode As String, strError As String)
        MyBase.New(strError)
        Status = intStatus
        Body = New JsonObject From {{"success", False}, {"error_code", strCode}, {"errors", New JsonArray(JsonValue.Create(strError))}}
    End Sub

    ''' <summary>The CallError form: {"error":...,"status":...}.</summary>
    Public Sub New(intStatus As Integer, strError As String)
        MyBase.New(strError)
        Status = intStatus
        Body = New JsonObject From {{"error", strError}, {"status", intStatus.ToString()}}
    End Sub
End Class

Public Class Staff
    Public Id As Integer
    Public Email As String
    Public Password As String
    Public Pin As String
End Class

Public Class Order
    Public Id As Integer
    Public Token As String
    Public State As String = "pending"
    Public OrderType As String
    Public Amount As Decimal
    Public PointsEarned As Decimal
    Public RefundId As Integer?
    Public CreatedAt As Date
    Public UpdatedAt As Date

    Public Function ToJson() As JsonObject
        Dim blnComplete = State = "complete"
        Dim blnCash = OrderType = "pay_with_cash"
        Dim blnPoints = OrderType = "pay_with_points"
        Return New JsonObject From {
            {"id", Id}, {"token", Token}, {"state", State},
            {"amount", Amount.ToString(CultureInfo.InvariantCulture)},
            {"points_earned", PointsEarned},
            {"customer_points", "0"},
            {"customer_earned", If(blnComplete AndAlso blnCash, PointsEarned, 0D).ToString(CultureInfo.InvariantCulture)},
            {"customer_paid", If(blnComplete AndAlso Not OrderType = "refund", Amount, CType(Nothing, Decimal?))},
            {"merchant_earned", If(blnComplete AndAlso blnPoints, Amount, 0D)},
            {"merchant_paid", If(blnComplete AndAlso blnCash, PointsEarned, 0D)},
            {"merchant_points", 0D}, {"transaction_fee", CType(Nothing, Decimal?)},
            {"created_at", CreatedAt.ToString("o", CultureInfo.InvariantCulture)},
            {"updated_at", UpdatedAt.ToString("o", CultureInfo.InvariantCulture)},
            {"order_type", OrderType}, {"refund_id", RefundId}, {"customer", Nothing},
            {"order_products", New JsonArray()}}
    End Function
End Class

Public Class LoyaltyStore
    Public Balance As Decimal = 1000D
    ''' <summary>Points earned per 100 of cash paid.</summary>
    Public Multiplier As Decimal = 10D
    ReadOnly lstStaff As New List(Of Staff)
    ReadOnly dicSessions As New Dictionary(Of String, Staff)
    ReadOnly lstOrders As New List(Of Order)

    ''' <summary>Adds a staff account from "email,password,pin".</summary>
    Public Sub AddStaff(strAccount As String)
        Dim arr = strAccount.Split(","c)
        lstStaff.Add(New Staff With {.Id = lstStaff.Count + 1, .Email = arr(0), .Password = arr(1), .Pin = If(arr.Length > 2, arr(2), "")})
    End Sub

    Public Function Handle(strMethod As String, strPath As String, jnRequest As JsonNode, nvcQuery As NameValueCollection, strToken As String, ByRef intStatus As Integer) As JsonNode
        Dim arrPath = strPath.Split("/"c)
        Select Case strMethod & " " & strPath
            Case "POST merchant/sessions" : Return OpenSession(jnRequest("staff"))
            Case "DELETE merchant/sessions"
                FindStaff(strToken)
                dicSessions.Remove(strToken)
                Return Success()
            Case "GET merchant/me"
                Dim sStaff = FindStaff(strToken)
                Return New JsonObject From {{"staff", New JsonObject From {{"id", sStaff.Id}, {"username", sStaff.Email}, {"store_balance", Balance}}}}
            Case "POST merchant/orders"
                FindStaff(strToken)
                intStatus = 201
                Return New JsonObject From {{"order", BeginOrder(jnRequest("order")).ToJson()}}
            Case "GET merchant/orders"
                FindStaff(strToken)
                Return ListOrders(nvcQuery)
            Case "POST user_profile/verify_pin_code"
                If FindStaff(strToken).Pin = jnRequest("pin_code")?.GetValue(Of String)() Then Return Success()
                Return New JsonObject From {{"success", False}, {"error", "Invalid PIN code."}}
        End Select
        If strMethod = "DELETE" AndAlso arrPath.Length = 3 AndAlso strPath.StartsWith("merchant/orders/") Then
            FindStaff(strToken)
            Dim oOrder = FindOrder(Function(o) o.Id.ToString() = arrPath(2))
            Complete(oOrder, "cancelled")
            Return Success()
        End If
        ' The customer's phone app accepting an order: POST customer/orders/<token>/accept.
        If strMethod = "POST" AndAlso arrPath.Length = 4 AndAlso arrPath(0) = "customer" AndAlso arrPath(3) = "accept" Then
            Dim oOrder = FindOrder(Function(o) o.Token = arrPath(2))
            Complete(oOrder, "complete")
            Return New JsonObject From {{"order", oOrder.ToJson()}}
        End If
        Throw New ServiceException(404, "Not found: " & strMethod & " " & strPath)
    End Function

    Private Shared Function Success() As JsonNode
        Return New JsonObject From {{"success", True}}
    End Function

    Private Function OpenSession(jnStaff As JsonNode) As JsonNode
        Dim strEmail = jnStaff?("email")?.GetValue(Of String)()
        Dim sStaff = lstStaff.FirstOrDefault(Function(s) String.Equals(s.Email, strEmail, StringComparison.OrdinalIgnoreCase) AndAlso s.Password = jnStaff("password")?.GetValue(Of String)())
        If sStaff Is Nothing Then Throw New ServiceException(401, "invalid_credentials", "Invalid e-mail or password.")
        Dim jnPin = jnStaff("pin_code_verification")
        If jnPin IsNot Nothing AndAlso jnPin.GetValue(Of String)() <> sStaff.Pin Then Throw New ServiceException(401, "invalid_pin_code", "Invalid PIN code.")
        Dim strToken = Guid.NewGuid().ToString("N")
        dicSessions(strToken) = sStaff
        Return New JsonObject From {{"resource", New JsonObject From {
            {"id", sStaff.Id}, {"username", sStaff.Email}, {"email", sStaff.Email}, {"store_id", 1},
            {"store_balance", Balance}, {"device_uid", jnStaff("device_uid")?.GetValue(Of String)()},
            {"store_published", True}, {"authentication_token", strToken}, {"is_activated", True},
            {"latest_tac_accepted", True}, {"store_multiplier", Multiplier}}}}
    End Function

    Private Function FindStaff(strToken As String) As Staff
        Dim sStaff As Staff = Nothing
        If strToken Is Nothing OrElse Not dicSessions.TryGetValue(strToken, sStaff) Then Throw New ServiceException(401, "Unknown authentication token.")
        Return sStaff
    End Function

    Private Function FindOrder(fnMatch As Func(Of Order, Boolean)) As Order
        Dim oOrder = lstOrders.FirstOrDefault(fnMatch)
        If oOrder Is Nothing Then Throw New ServiceException(404, "Order not found.")
        Return oOrder
    End Function

    Private Function BeginOrder(jnOrder As JsonNode) As Order
        Dim decAmount = jnOrder("amount").GetValue(Of Decimal)()
        Dim strType = jnOrder("order_type")?.GetValue(Of String)()
        Dim intRefundId = jnOrder("refund_id")?.GetValue(Of Integer)()
        If decAmount <= 0 Then Throw New ServiceException(422, "invalid_amount", "Amount must be greater than zero.")
        Select Case strType
            Case "pay_with_cash", "pay_with_points"
                intRefundId = Nothing
            Case "refund"
                ' A refund needs a complete payment of at least the amount refunded.
                Dim oOriginal = lstOrders.FirstOrDefault(Function(o) o.Id = intRefundId)
                If oOriginal Is Nothing OrElse oOriginal.State <> "complete" OrElse oOriginal.OrderType = "refund" OrElse oOriginal.Amount < decAmount Then
                    Throw New ServiceException(422, "invalid_refund", "The original order is not a complete payment of at least this amount.")
                End If
            Case Else
                Throw New ServiceException(422, "invalid_order_type", "Unknown order type.")
        End Select
        Dim dtNow = Date.UtcNow
        Dim oOrder As New Order With {
            .Id = lstOrders.Count + 1, .Token = Guid.NewGuid().ToString("N"), .OrderType = strType, .Amount = decAmount,
            .PointsEarned = If(strType = "pay_with_cash", Math.Round(decAmount * Multiplier / 100D, 2), 0D),
            .RefundId = intRefundId, .CreatedAt = dtNow, .UpdatedAt = dtNow}
        lstOrders.Add(oOrder)
        Return oOrder
    End Function

    ''' <summary>
    ''' Ends a pending order. A complete order moves points: cash earns the customer points from the
    ''' store's balance, points paid go to the store, a refund reverses its payment's direction.
    ''' </summary>
    Private Sub Complete(oOrder As Order, strState As String)
        If oOrder.State <> "pending" Then Throw New ServiceException(422, "order_not_pending", "The order is not pending.")
        oOrder.State = strState
        oOrder.UpdatedAt = Date.UtcNow
        If strState <> "complete" Then Exit Sub
        Select Case oOrder.OrderType
            Case "pay_with_cash" : Balance -= oOrder.PointsEarned
            Case "pay_with_points" : Balance += oOrder.Amount
            Case "refund"
                Dim oOriginal = lstOrders.First(Function(o) o.Id = oOrder.RefundId)
                Balance += If(oOriginal.OrderType = "pay_with_cash", oOrder.Amount, -oOrder.Amount)
        End Select
    End Sub

    ''' <summary>
    ''' Orders filtered by order_type, state and start_time (inclusive) to end_time (exclusive),
    ''' a page (page, per_page) at a time.
    ''' </summary>
    Private Function ListOrders(nvcQuery As NameValueCollection) As JsonNode
        Dim qOrders As IEnumerable(Of Order) = lstOrders
        If nvcQuery("order_type") IsNot Nothing Then qOrders = qOrders.Where(Function(o) o.OrderType = nvcQuery("order_type"))
        If nvcQuery("state") IsNot Nothing Then qOrders = qOrders.Where(Function(o) o.State = nvcQuery("state"))
        If nvcQuery("start_time") IsNot Nothing Then
            Dim dtStart = DateTimeOffset.Parse(nvcQuery("start_time"), CultureInfo.InvariantCulture).UtcDateTime
            qOrders = qOrders.Where(Function(o) o.CreatedAt >= dtStart)
        End If
        If nvcQuery("end_time") IsNot Nothing Then
            Dim dtEnd = DateTimeOffset.Parse(nvcQuery("end_time"), CultureInfo.InvariantCulture).UtcDateTime
            qOrders = qOrders.Where(Function(o) o.CreatedAt < dtEnd)
        End If
        Dim lstFound = qOrders.ToList()
        Dim intPerPage = If(nvcQuery("per_page") Is Nothing, 25, Integer.Parse(nvcQuery("per_page")))
        Dim intPage = If(nvcQuery("page") Is Nothing, 1, Integer.Parse(nvcQuery("page")))
        Dim jaOrders As New JsonArray
        For Each oOrder In lstFound.Skip((intPage - 1) * intPerPage).Take(intPerPage)
            jaOrders.Add(oOrder.ToJson())
        Next
        Return New JsonObject From {{"orders", jaOrders}, {"metadata", New JsonObject From {{"pagination", New JsonObject From {
            {"total_count", lstFound.Count}, {"total_pages", Math.Max(1, (lstFound.Count + intPerPage - 1) \ intPerPage)}}}}}}
    End Function

End Class
