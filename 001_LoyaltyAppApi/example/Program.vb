' Does the caller's part for 001_LoyaltyAppApi against the loyalty service stand-in (at LOYALTY_API_URI): it opens a
' staff session, checks a right and a wrong PIN, pays with cash and with points, refunds, cancels, lists transactions
' with two filters, reads a status and the store balance, closes the session, and prints each result or the
' LoyaltyException's code. It plays the customer's app once: it accepts the cash payment, since only a complete
' payment can be refunded.
Imports LoyaltyAppApi

Module Program

    Private Const Email As String = "staff@example.com", Password As String = "secret", Pin As String = "1234"

    Sub Main()
        Dim strUri As String = If(Environment.GetEnvironmentVariable("LOYALTY_API_URI"), "http://127.0.0.1:5080/")
        Dim api As LoyaltyApiBase = New LoyaltyApiProduction
        api.DeviceUid = Guid.NewGuid
        Dim tCash As Transaction = Nothing, tPoints As Transaction = Nothing

        Run("Open session of " & Email & " at " & strUri, Function()
                                                               api.OpenSession(Email, Password, Pin)
                                                               Return "open: " & api.IsSessionOpen & ", store balance " & api.StoreBalance & ", multiplier " & api.StoreMultiplier
                                                           End Function)
        Run("Verify PIN " & Pin, Function() "verified: " & api.VerifyPinCode(Pin))
        Run("Verify PIN 0000", Function() "verified: " & api.VerifyPinCode("0000"))
        Run("Pay with cash 25.50", Function()
                                       tCash = api.BeginPayWithCash(25.5D)
                                       Return Describe(tCash)
                                   End Function)
        Run("Pay with cash 0", Function() Describe(api.BeginPayWithCash(0D)))
        Run("Pay with points 12.00", Function()
                                         tPoints = api.BeginPayWithPoints(12D)
                                         Return Describe(tPoints)
                                     End Function)
        Run("Pay with points 0", Function() Describe(api.BeginPayWithPoints(0D)))

        ' The customer's part (their phone app, not this library): accepting an order completes it.
        Console.WriteLine("Customer's app accepts transaction " & tCash.ID)
        Using wc As New Net.WebClient
            wc.UploadString(strUri & "customer/orders/" & tCash.Token & "/accept", "")
        End Using

        Run("Update store balance", Function()
                                        api.UpdateStoreBalance()
                                        Return "store balance " & api.StoreBalance
                                    End Function)
        Run("Refund 10.00 of transaction " & tCash.ID, Function() Describe(api.BeginRefund(10D, tCash.ID)))
        Run("Refund 30.00 of transaction " & tCash.ID, Function() Describe(api.BeginRefund(30D, tCash.ID)))
        Run("Cancel transaction " & tPoints.ID, Function()
                                                    api.CancelTransaction(tPoints.ID)
                                                    Return "cancelled"
                                                End Function)
        Dim fCashToday As Filter = Filter.Today()
        fCashToday.TransactionType = TransactionFilterTypeEnum.PayWithCash
        Run("Transactions today paid with cash", Function() String.Join(vbLf & "  ", api.GetTransactions(fCashToday).Select(AddressOf Describe)))
        Run("Transactions pending", Function() String.Join(vbLf & "  ", api.GetTransactions(Filter.Pending()).Select(AddressOf Describe)))
        Run("Status of transaction " & tPoints.ID, Function() api.GetTransactionStaus(tPoints).ToString())
        Run("Close session", Function()
                                 api.CloseSession()
                                 Return "open: " & api.IsSessionOpen
                             End Function)
    End Sub

    Private Sub Run(ByVal strJob As String, ByVal fJob As Func(Of String))
        Console.WriteLine(strJob)
        Try
            Console.WriteLine("  " & fJob())
        Catch ex As LoyaltyException
            Console.WriteLine("  LoyaltyException: " & ex.ErrorCode & " (" & ex.Message & ")")
        End Try
    End Sub

    Private Function Describe(ByVal tTransaction As Transaction) As String
        Return "transaction " & tTransaction.ID & ": " & tTransaction.TransactionType.ToString() & " " & tTransaction.Amount & ", " & tTransaction.Status.ToString() &
            ", points earned " & tTransaction.PointsEarned & If(tTransaction.RefundID.HasValue, ", refund of transaction " & tTransaction.RefundID, "")
    End Function

End Module
