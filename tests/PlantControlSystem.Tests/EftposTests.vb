Imports BradaNor

''' <summary>
''' Sales, refunds and settlement through both EFTPOS providers against the terminal stand-ins; the test plays
''' the operator by pressing the dialogs' buttons.
''' </summary>
Public Class EftposTests

    ''' <summary>
    ''' Presses Start once in each dialog, and Cancel (to close it) only once the terminal has reported an outcome
    ''' other than approval: Cancel is enabled while a transaction runs and while an approved one is closing, and
    ''' pressing it then would cancel the transaction.
    ''' </summary>
    Private Shared Function Operate(ByVal fNotApproved As Func(Of Boolean)) As Timer
        Dim tTimer As New Timer With {.Interval = 200}
        Dim hsStarted As New HashSet(Of Form)
        AddHandler tTimer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If Not f.Visible Then Continue For
                                        Dim strButton As String = If(hsStarted.Contains(f), "butCancel", "butStart")
                                        If strButton = "butCancel" AndAlso Not fNotApproved() Then Continue For
                                        Dim c() As Control = f.Controls.Find(strButton, True)
                                        If c.Length > 0 AndAlso c(0).Enabled Then hsStarted.Add(f) : CType(c(0), Button).PerformClick()
                                    Next
                                End Sub
        tTimer.Start()
        Return tTimer
    End Function

    Private Shared Function NewProvider(ByVal tProvider As Type, ByVal lstReceipts As List(Of String), ByVal lstCompleted As List(Of Boolean)) As IEftposProvider
        Dim pProvider As IEftposProvider = CType(Activator.CreateInstance(tProvider), IEftposProvider)
        AddHandler pProvider.PrintReceipt, Sub(s, e) lstReceipts.Add(e.Receipt)
        AddHandler pProvider.TransactionComplete, Sub(s, e) lstCompleted.Add(e.Success)
        AddHandler pProvider.TransactionError, Sub(s, e) lstCompleted.Add(False)
        pProvider.AllowCashOut = True
        Return pProvider
    End Function

    ''' <summary>
    ''' The amount's cents decide the terminal's answer: .51 declines, .99 is cancelled at the terminal (PC-EFTPOS's
    ''' control reports that as a failed transaction, so it comes back declined). A sale or refund that is not
    ''' approved leaves the dialog open until the operator closes it, and comes back as the terminal answered.
    ''' </summary>
    <Theory>
    <InlineData(GetType(clsEftposProviderPCEFTPOS), TransactionType.Sale, "25.50", TransactionStatus.Approved)>
    <InlineData(GetType(clsEftposProviderTyro), TransactionType.Sale, "25.50", TransactionStatus.Approved)>
    <InlineData(GetType(clsEftposProviderPCEFTPOS), TransactionType.Sale, "25.51", TransactionStatus.Declined)>
    <InlineData(GetType(clsEftposProviderTyro), TransactionType.Sale, "25.51", TransactionStatus.Declined)>
    <InlineData(GetType(clsEftposProviderPCEFTPOS), TransactionType.Sale, "25.99", TransactionStatus.Declined)>
    <InlineData(GetType(clsEftposProviderTyro), TransactionType.Sale, "25.99", TransactionStatus.Cancelled)>
    <InlineData(GetType(clsEftposProviderPCEFTPOS), TransactionType.Refund, "12.00", TransactionStatus.Approved)>
    <InlineData(GetType(clsEftposProviderTyro), TransactionType.Refund, "12.00", TransactionStatus.Approved)>
    <InlineData(GetType(clsEftposProviderPCEFTPOS), TransactionType.Refund, "12.51", TransactionStatus.Declined)>
    <InlineData(GetType(clsEftposProviderTyro), TransactionType.Refund, "12.51", TransactionStatus.Declined)>
    <InlineData(GetType(clsEftposProviderPCEFTPOS), TransactionType.Refund, "12.99", TransactionStatus.Declined)>
    <InlineData(GetType(clsEftposProviderTyro), TransactionType.Refund, "12.99", TransactionStatus.Cancelled)>
    Public Sub SaleWithCashOutAndRefund(ByVal tProvider As Type, ByVal ttType As TransactionType, ByVal strAmount As String, ByVal tsExpected As TransactionStatus)
        Dim lstReceipts As New List(Of String)
        Dim lstCompleted As New List(Of Boolean)
        Dim pProvider As IEftposProvider = NewProvider(tProvider, lstReceipts, lstCompleted)
        Using Operate(Function() lstCompleted.Contains(False))
            Dim decAmount As Decimal = Decimal.Parse(strAmount, Globalization.CultureInfo.InvariantCulture)
            Dim trResult As TransactionResult = If(ttType = TransactionType.Sale, pProvider.PerformSale(Nothing, decAmount, 20D), pProvider.PerformRefund(Nothing, decAmount, 0D))
            Assert.Equal(tsExpected, trResult.Result)
        End Using
        Assert.Equal({tsExpected = TransactionStatus.Approved}, lstCompleted)
        If tsExpected = TransactionStatus.Approved Then Assert.Contains(lstReceipts, Function(r) r.Contains("CUSTOMER COPY"))
        CType(pProvider, IDisposable).Dispose()
    End Sub

    <Theory>
    <InlineData(GetType(clsEftposProviderPCEFTPOS))>
    <InlineData(GetType(clsEftposProviderTyro))>
    Public Sub Settlement(ByVal tProvider As Type)
        Dim pProvider As IEftposProvider = NewProvider(tProvider, New List(Of String), New List(Of Boolean))
        Using Operate(Function() False)
            Assert.Equal(TransactionStatus.Approved, pProvider.PerformSettlement(Nothing).Result)
        End Using
        CType(pProvider, IDisposable).Dispose()
    End Sub

    ''' <summary>A reference the terminal did not finish last makes PC-EFTPOS fetch and report its last transaction.</summary>
    <Fact>
    Public Sub PowerFailRecoversTheTerminalsLastTransaction()
        Dim lstReceipts As New List(Of String)
        Dim pProvider As IEftposProvider = NewProvider(GetType(clsEftposProviderPCEFTPOS), lstReceipts, New List(Of Boolean))
        Using Operate(Function() False)
            Assert.Equal(TransactionStatus.Approved, pProvider.PerformSale(Nothing, 30D, 0D).Result)
            Dim strReference As String = pProvider.TransactionReference
            lstReceipts.Clear()
            Assert.Equal(TransactionStatus.Approved, pProvider.PerformPowerFail(Nothing, "an earlier one").Result)
            Assert.Contains(lstReceipts, Function(r) r.Contains("CUSTOMER COPY") AndAlso r.Contains(strReference))
        End Using
        CType(pProvider, IDisposable).Dispose()
    End Sub

End Class
