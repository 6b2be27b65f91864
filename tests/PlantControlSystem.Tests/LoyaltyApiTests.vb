Imports System.Net
Imports LoyaltyAppApi

''' <summary>
''' Starts the loyalty service stand-in (stubs/LoyaltyService, on .NET) on a free loopback port with
''' one staff account, and points LoyaltyApiProduction at it through LOYALTY_API_URI.
''' </summary>
Public Class LoyaltyServiceFixture
    Implements IDisposable

    Public Const Email As String = "staff@example.com", Password As String = "secret", Pin As String = "1234"
    Public ReadOnly BaseUri As String
    ReadOnly pService As Process

    Public Sub New()
        Dim intPort As Integer = FreeLoopbackPort()
        pService = StandInProcess.Start("LoyaltyService", $"--port {intPort} --staff {Email},{Password},{Pin} --balance 1000 --multiplier 10")
        BaseUri = $"http://127.0.0.1:{intPort}/"
        Environment.SetEnvironmentVariable("LOYALTY_API_URI", BaseUri)
    End Sub

    ''' <summary>The customer's app accepting an order, which completes it.</summary>
    Public Sub Accept(tTransaction As Transaction)
        Using wc As New WebClient
            wc.UploadString(BaseUri & "customer/orders/" & tTransaction.Token & "/accept", "")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pService.Kill()
        pService.WaitForExit()
    End Sub
End Class

''' <summary>Each job of ILoyaltyApi through LoyaltyApiProduction against the stand-in.</summary>
Public Class LoyaltyApiTests
    Implements IClassFixture(Of LoyaltyServiceFixture)

    ReadOnly fx As LoyaltyServiceFixture

    Public Sub New(fixture As LoyaltyServiceFixture)
        fx = fixture
    End Sub

    Private Function OpenApi() As LoyaltyApiBase
        Dim api As LoyaltyApiBase = New LoyaltyApiProduction With {.DeviceUid = Guid.NewGuid}
        api.OpenSession(LoyaltyServiceFixture.Email, LoyaltyServiceFixture.Password, LoyaltyServiceFixture.Pin)
        Return api
    End Function

    <Fact>
    Public Sub OpenSessionReadsStoreAndCloseSessionEndsIt()
        Dim api = OpenApi()
        Assert.True(api.IsSessionOpen)
        Assert.Equal(10D, api.StoreMultiplier)
        api.CloseSession()
        Assert.False(api.IsSessionOpen)
    End Sub

    <Fact>
    Public Sub WrongPasswordRaisesLoyaltyException()
        Dim api As New LoyaltyApiProduction
        Dim ex = Assert.Throws(Of LoyaltyException)(Sub() api.OpenSession(LoyaltyServiceFixture.Email, "wrong"))
        Assert.Equal("invalid_credentials", ex.ErrorCode)
        Assert.False(api.IsSessionOpen)
    End Sub

    <Fact>
    Public Sub VerifyPinCodeAcceptsTheStaffPin()
        Assert.True(OpenApi().VerifyPinCode(LoyaltyServiceFixture.Pin))
    End Sub

    <Fact>
    Public Sub WrongPinRaisesLoyaltyException()
        Dim api = OpenApi()
        Assert.Throws(Of LoyaltyException)(Function() api.VerifyPinCode("0000"))
    End Sub

    <Fact>
    Public Sub UpdateStoreBalanceReadsTheNewBalance()
        Dim api = OpenApi()
        Dim decBefore = api.StoreBalance
        fx.Accept(api.BeginPayWithPoints(30D))
        api.UpdateStoreBalance()
        Assert.Equal(decBefore + 30D, api.StoreBalance)
    End Sub

    <Fact>
    Public Sub BeginPayWithCashGivesPendingCashTransaction()
        Dim t = OpenApi().BeginPayWithCash(12.5D)
        Assert.Equal(TransactionTypeEnum.PayWithCash, t.TransactionType)
        Assert.Equal(TransactionStatusEnum.Pending, t.Status)
        Assert.Equal(12.5D, t.Amount)
        Assert.Equal(1.25D, t.PointsEarned)
    End Sub

    <Fact>
    Public Sub BeginPayWithPointsGivesPendingPointsTransaction()
        Dim t = OpenApi().BeginPayWithPoints(8D)
        Assert.Equal(TransactionTypeEnum.PayWithPoints, t.TransactionType)
        Assert.Equal(TransactionStatusEnum.Pending, t.Status)
    End Sub

    <Fact>
    Public Sub BeginRefundRefersToTheOriginalTransaction()
        Dim api = OpenApi()
        Dim tOriginal = api.BeginPayWithCash(20D)
        fx.Accept(tOriginal)
        Dim t = api.BeginRefund(5D, tOriginal.ID)
        Assert.Equal(TransactionTypeEnum.Refund, t.TransactionType)
        Assert.Equal(tOriginal.ID, t.RefundID)
    End Sub

    <Fact>
    Public Sub CancelTransactionCancelsIt()
        Dim api = OpenApi()
        Dim t = api.BeginPayWithCash(3D)
        api.CancelTransaction(t.ID)
        Assert.Equal(TransactionStatusEnum.Cancelled, api.GetTransactionStaus(t))
    End Sub

    <Fact>
    Public Sub GetTransactionStausFollowsTheOrder()
        Dim api = OpenApi()
        Dim t = api.BeginPayWithCash(4D)
        Assert.Equal(TransactionStatusEnum.Pending, api.GetTransactionStaus(t))
        fx.Accept(t)
        Assert.Equal(TransactionStatusEnum.Complete, api.GetTransactionStaus(t))
    End Sub

    <Fact>
    Public Sub GetTransactionsListsTodayAndFilters()
        Dim api = OpenApi()
        Dim tCash = api.BeginPayWithCash(6D)
        Dim tPoints = api.BeginPayWithPoints(7D)
        Assert.Contains(api.GetTransactions(), Function(t) t.ID = tCash.ID)
        Dim fFilter = Filter.Today()
        fFilter.TransactionType = TransactionFilterTypeEnum.PayWithPoints
        Dim lstPoints = api.GetTransactions(fFilter)
        Assert.Contains(lstPoints, Function(t) t.ID = tPoints.ID)
        Assert.All(lstPoints, Sub(t) Assert.Equal(TransactionTypeEnum.PayWithPoints, t.TransactionType))
    End Sub

    <Fact>
    Public Sub CallAfterCloseSessionRaisesLoyaltyException()
        Dim api = OpenApi()
        api.CloseSession()
        Dim ex = Assert.Throws(Of LoyaltyException)(Function() api.BeginPayWithCash(1D))
        Assert.Equal("401", ex.ErrorCode)
    End Sub

End Class
