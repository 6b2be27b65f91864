Imports System.Globalization
Imports Newtonsoft.Json
''' <summary>
''' The calls of ILoyaltyApi over WebRequestor. A derived class names the service's address in
''' BaseUri. A call the service refuses raises LoyaltyException with the service's error code and
''' errors.
''' </summary>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public MustInherit Class LoyaltyApiBase
    Implements ILoyaltyApi

    ''' <summary>
    ''' Every call is sent to this address; LoyaltyApiProduction returns the LOYALTY_API_URI
    ''' environment variable, else the loopback default.
    ''' </summary>
    Protected MustOverride ReadOnly Property BaseUri() As String

#Region "Properties"

    ''' <summary>
    ''' OpenSession sets this token and CloseSession clears it, and IsSessionOpen only tests it for
    ''' Nothing. Every other call passes its current value as authentication_token.
    ''' </summary>
    Dim _AuthenticationToken As String

    Public ReadOnly Property IsSessionOpen As Boolean Implements ILoyaltyApi.IsSessionOpen
        Get
            Return _AuthenticationToken IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Only OpenSession reads this, as device_uid, so it must be set before that call.
    ''' </summary>
    Public Property DeviceUid As Guid Implements ILoyaltyApi.DeviceUid

    Public ReadOnly Property StoreMultiplier As Decimal Implements ILoyaltyApi.StoreMultiplier
        Get
            Return _StoreMultiplier
        End Get
    End Property
    ''' <summary>
    ''' Only OpenSession sets this, from the sign-in answer.
    ''' </summary>
    Dim _StoreMultiplier As Decimal

    Public ReadOnly Property StoreBalance As Decimal Implements ILoyaltyApi.StoreBalance
        Get
            Return _StoreBalance
        End Get
    End Property
    ''' <summary>
    ''' OpenSession sets this, and UpdateStoreBalance sets it again; no payment or refund call
    ''' touches it, so it can lag behind orders made since.
    ''' </summary>
    Dim _StoreBalance As Decimal

#End Region

#Region "Methods"

    ''' <summary>
    ''' Signs the staff member in and keeps the session token, balance and multiplier from the
    ''' answer. A refused sign-in throws inside Read before any field is assigned, so an earlier
    ''' session's state is left as it was.
    ''' </summary>
    Public Sub OpenSession(ByVal strEmail As String, ByVal strPassword As String, Optional ByVal strPinCode As String = Nothing) Implements ILoyaltyApi.OpenSession
        ' With a PIN the sign-in carries pin_code_verification as well.
        Dim srStaff As MerchantSessionsStaffRequest
        If strPinCode Is Nothing Then
            srStaff = New MerchantSessionsStaffRequest
        Else
            srStaff = New MerchantSessionsStaffPinRequest With {.pin_code_verification = strPinCode}
        End If
        srStaff.device_os = Environment.OSVersion.VersionString
        srStaff.device_token = ""
        srStaff.device_uid = DeviceUid.ToString
        srStaff.email = strEmail
        srStaff.password = strPassword

        ' SerializeObject works on the runtime type, so the PIN request's pin_code_verification is
        ' written even though srStaff is declared as the base request.
        Dim srResponse = Send(Of MerchantSessionsResponse)("merchant/sessions", "POST", New MerchantSessionsRequest With {.staff = srStaff})
        _AuthenticationToken = srResponse.resource.authentication_token
        _StoreBalance = srResponse.resource.store_balance
        _StoreMultiplier = srResponse.resource.store_multiplier
    End Sub

    Public Sub CloseSession() Implements ILoyaltyApi.CloseSession
        ' Without a token the service is not contacted at all.
        If _AuthenticationToken Is Nothing Then Exit Sub
        Try
            Send(Of CallResult)("merchant/sessions", "DELETE", New MerchantDeleteSessionsRequest With {.authentication_token = _AuthenticationToken})
        Finally
            ' The token is cleared even when the DELETE is refused, so IsSessionOpen turns False
            ' while the LoyaltyException still reaches the caller.
            _AuthenticationToken = Nothing
        End Try
    End Sub

    Public Sub UpdateStoreBalance() Implements ILoyaltyApi.UpdateStoreBalance
        Dim dicParameters As New Dictionary(Of String, String) From {{"authentication_token", _AuthenticationToken}}
        ' A GET with the token as a query parameter; a refused call throws from Read and leaves
        ' the old balance.
        Dim mrResponse = Read(Of MerchantMeResponse)(WebRequestor.SendGetRequest(BaseUri, "merchant/me", dicParameters))
        _StoreBalance = mrResponse.staff.store_balance
    End Sub

    Public Function BeginPayWithCash(ByVal decAmount As Decimal) As Transaction Implements ILoyaltyApi.BeginPayWithCash
        Return BeginOrder(decAmount, "pay_with_cash", Nothing)
    End Function

    Public Function BeginPayWithPoints(ByVal decAmount As Decimal) As Transaction Implements ILoyaltyApi.BeginPayWithPoints
        Return BeginOrder(decAmount, "pay_with_points", Nothing)
    End Function

    Public Function BeginRefund(ByVal decAmount As Decimal, ByVal intTransactionID As Integer) As Transaction Implements ILoyaltyApi.BeginRefund
        Return BeginOrder(decAmount, "refund", intTransactionID)
    End Function

    ''' <summary>
    ''' Shared by the three Begin calls: intRefundID is Nothing for both payments and the refunded
    ''' transaction's ID for a refund. The Transaction is built from the order in the answer, so its
    ''' status is the one the service reports when the order is created.
    ''' </summary>
    Private Function BeginOrder(ByVal decAmount As Decimal, ByVal strOrderType As String, ByVal intRefundID As Integer?) As Transaction
        Dim orRequest As New MerchantOrdersRequest With {
            .authentication_token = _AuthenticationToken,
            .order = New MerchantOrdersOrderRequest With {.amount = decAmount, .order_type = strOrderType, .refund_id = intRefundID}}
        Return New Transaction(Send(Of MerchantOrdersResponse)("merchant/orders", "POST", orRequest).order)
    End Function

    Public Sub CancelTransaction(ByVal intTransactionID As Integer) Implements ILoyaltyApi.CancelTransaction
        ' The answer is read as a CallResult and discarded; it only matters so that a refusal
        ' raises LoyaltyException.
        Send(Of CallResult)("merchant/orders/" & intTransactionID, "DELETE", New MerchantDeleteOrdersRequest With {.authentication_token = _AuthenticationToken})
    End Sub

    Public Function GetTransactions() As List(Of Transaction) Implements ILoyaltyApi.GetTransactions
        ' Without a filter the listing is limited to today, through Filter.Today.
        Return GetTransactions(Filter.Today())
    End Function

    Public Function GetTransactions(ByVal fFilter As Filter) As List(Of Transaction) Implements ILoyaltyApi.GetTransactions
        Dim dicParameters As New Dictionary(Of String, String) From {{"authentication_token", _AuthenticationToken}}
        ' Any other type adds no order_type parameter, so the service does not filter by type.
        Select Case fFilter.TransactionType
            Case TransactionFilterTypeEnum.PayWithCash : dicParameters.Add("order_type", "pay_with_cash")
            Case TransactionFilterTypeEnum.PayWithPoints : dicParameters.Add("order_type", "pay_with_points")
        End Select
        ' TransactionStatus is typed as the type enum, but Filter.Pending and Filter.Complete store
        ' the status values in it, so it is read as a status.
        Select Case CType(fFilter.TransactionStatus, TransactionFilterStatusEnum)
            Case TransactionFilterStatusEnum.Pending : dicParameters.Add("state", "pending")
            Case TransactionFilterStatusEnum.Complete : dicParameters.Add("state", "complete")
        End Select
        ' Date.MinValue and Date.MaxValue stand for an open end and send nothing. A set bound is
        ' sent as an ISO 8601 UTC string: a local 10:00 at UTC+2 goes as 08:00:00.0000000Z.
        If fFilter.StartTimestamp <> Date.MinValue Then dicParameters.Add("start_time", fFilter.StartTimestamp.ToUniversalTime.ToString("o", CultureInfo.InvariantCulture))
        If fFilter.EndTimestamp <> Date.MaxValue Then dicParameters.Add("end_time", fFilter.EndTimestamp.ToUniversalTime.ToString("o", CultureInfo.InvariantCulture))

        ' The service answers a page at a time; every page is read.
        Dim lstTransactions As New List(Of Transaction)
        Dim intPage As Integer = 1
        Do
            ' The indexer replaces page on each pass; Add would throw on the second page because
            ' the key already exists.
            dicParameters("page") = intPage.ToString
            Dim goResponse = Read(Of MerchantGetOrdersResponse)(WebRequestor.SendGetRequest(BaseUri, "merchant/orders", dicParameters))
            For Each orOrder In goResponse.orders
                lstTransactions.Add(New Transaction(orOrder))
            Next
            ' Stops when the answer has no metadata or the page number has reached total_pages.
            ' With total_pages 3 the loop reads pages 1, 2 and 3; with 0 it still reads page 1
            ' once.
            If goResponse.metadata Is Nothing OrElse intPage >= goResponse.metadata.pagination.total_pages Then Exit Do
            intPage += 1
        Loop
        Return lstTransactions
    End Function

    Public Function GetTransactionStaus(ByVal tTransaction As Transaction) As TransactionStatusEnum Implements ILoyaltyApi.GetTransactionStaus
        ' The order is looked up in the listing over the second it was created in.
        Dim fFilter As New Filter With {.StartTimestamp = tTransaction.CreatedAt, .EndTimestamp = tTransaction.CreatedAt.AddSeconds(1)}
        For Each tFound In GetTransactions(fFilter)
            If tFound.ID = tTransaction.ID Then Return tFound.Status
        Next
        ' Unknown also comes back when the ID is not in that second's listing, so it can't be told
        ' apart from a state string ParseState does not know.
        Return TransactionStatusEnum.Unknown
    End Function

    Public Function VerifyPinCode(strPinCode As String) As Boolean Implements ILoyaltyApi.VerifyPinCode
        Dim pcResponse = Send(Of UserProfileVerifyPinCodeResponse)("user_profile/verify_pin_code", "POST", New UserProfileVerifyPinCodeRequest With {.authentication_token = _AuthenticationToken, .pin_code = strPinCode})
        ' A 2xx answer with success false becomes LoyaltyException with code invalid_pin_code, so
        ' the method returns True or throws and never returns False.
        If Not pcResponse.success Then Throw New LoyaltyException("invalid_pin_code", pcResponse.error)
        Return True
    End Function

    Private Function Send(Of T)(ByVal strEndpoint As String, ByVal strMethod As String, ByVal objBody As Object) As T
        ' The body is serialized to JSON and the answer goes through Read, so any non-2xx answer
        ' throws here.
        Return Read(Of T)(WebRequestor.SendRequest(BaseUri, strEndpoint, strMethod, JsonConvert.SerializeObject(objBody)))
    End Function

    ''' <summary>
    ''' A 2xx answer is read as T. Any other answer raises LoyaltyException from the error body:
    ''' a CallResult when it has errors, else a CallError, else the status and the raw body.
    ''' </summary>
    Private Shared Function Read(Of T)(ByVal wsrResult As WebRequestor.WebServiceResult) As T
        If wsrResult.StatusCode >= 200 AndAlso wsrResult.StatusCode < 300 Then
            Return JsonConvert.DeserializeObject(Of T)(wsrResult.Result)
        End If
        Dim crResult As CallResult = Nothing
        Dim ceError As CallError = Nothing
        Try
            ' A JsonException, as from a plain-text or HTML error page, is swallowed so the
            ' status-code exception below still fires; if only the second parse fails, crResult is
            ' kept.
            crResult = JsonConvert.DeserializeObject(Of CallResult)(wsrResult.Result)
            ceError = JsonConvert.DeserializeObject(Of CallError)(wsrResult.Result)
        Catch ex As JsonException
        End Try
        If crResult IsNot Nothing AndAlso crResult.errors IsNot Nothing Then Throw New LoyaltyException(crResult)
        If ceError IsNot Nothing AndAlso ceError.error IsNot Nothing Then Throw New LoyaltyException(ceError)
        ' A 500 with a plain-text body gives a LoyaltyException built from "500" and that raw
        ' text.
        Throw New LoyaltyException(wsrResult.StatusCode.ToString, wsrResult.Result)
    End Function

#End Region

End Class
