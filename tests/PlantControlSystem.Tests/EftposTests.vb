Imports BradaNor

''' <summary>
''' Sales, refunds and settlement through both EFTPOS providers against the terminal stand-ins; the test plays
''' the operator by pressing the dialogs' buttons, in order, as each becomes enabled.
''' </summary>
Public Class EftposTests

    Private Shared Function Operate(ParamArray astrButtons() As String) As Timer
        Dim tTimer As New Timer With {.Interval = 200}
        Dim dicNext As New Dictionary(Of Form, Integer)
        AddHandler tTimer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If Not f.Visible Then Continue For
                                        Dim intNext As Integer = 0
                                        dicNext.TryGetValue(f, intNext)
                                        If intNext >= astrButtons.Length Then Continue For
                                        Dim c() As Control = f.Controls.Find(astrButtons(intNext), True)
                                        If c.Length > 0 AndAlso c(0).Enabled Then dicNext(f) = intNext + 1 : CType(c(0), Button).PerformClick()
                                    Next
                                End Sub
        tTimer.Start()
        Return tTimer
    End Function

    Private Shared Function NewProvider(ByVal tProvider As Type, ByVal lstReceipts As List(Of String)) As IEftposProvider
        Dim pProvider As IEftposProvider = CType(Activator.CreateInstance(tProvider), IEftposProvider)
        AddHandler pProvider.PrintReceipt, Sub(s, e) lstReceipts.Add(e.Receipt)
        pProvider.AllowCashOut = True
        Return pProvider
    End Function

    ''' <summary>
    ''' The amount's cents decide the terminal's answer: .51 declines, .99 is cancelled at the terminal. A sale
    ''' that is not approved leaves the dialog open until the operator cancels it.
    ''' </summary>
    <Theory>
    <InlineData(GetType(clsEftposProviderPCEFTPOS), "25.50", True)>
    <InlineData(GetType(clsEftposProviderTyro), "25.50", True)>
    <InlineData(GetType(clsEftposProviderPCEFTPOS), "25.51", False)>
    <InlineData(GetType(clsEftposProviderTyro), "25.51", False)>
    <InlineData(GetType(clsEftposProviderPCEFTPOS), "25.99", False)>
    <InlineData(GetType(clsEftposProviderTyro), "25.99", False)>
    Public Sub SaleWithCashOut(ByVal tProvider As Type, ByVal strAmount As String, ByVal blnApproved As Boolean)
        Dim lstReceipts As New List(Of String)
        Dim pProvider As IEftposProvider = NewProvider(tProvider, lstReceipts)
        Dim lstCompleted As New List(Of Boolean)
        AddHandler pProvider.TransactionComplete, Sub(s, e) lstCompleted.Add(e.Success)
        Using Operate("butStart", "butCancel")
            Dim tsResult As TransactionStatus = pProvider.PerformSale(Nothing, CDec(strAmount), 20D).Result
            Assert.Equal(If(blnApproved, TransactionStatus.Approved, TransactionStatus.Cancelled), tsResult)
        End Using
        Assert.DoesNotContain(Not blnApproved, lstCompleted)
        If blnApproved Then Assert.Contains(lstReceipts, Function(r) r.Contains("CUSTOMER COPY"))
        CType(pProvider, IDisposable).Dispose()
    End Sub

    <Theory>
    <InlineData(GetType(clsEftposProviderPCEFTPOS))>
    <InlineData(GetType(clsEftposProviderTyro))>
    Public Sub RefundAndSettlement(ByVal tProvider As Type)
        Dim lstReceipts As New List(Of String)
        Dim pProvider As IEftposProvider = NewProvider(tProvider, lstReceipts)
        Using Operate("butStart", "butCancel")
            Assert.Equal(TransactionStatus.Approved, pProvider.PerformRefund(Nothing, 12D, 0D).Result)
        End Using
        Using Operate("butStart", "butCancel")
            Assert.Equal(TransactionStatus.Approved, pProvider.PerformSettlement(Nothing).Result)
        End Using
        CType(pProvider, IDisposable).Dispose()
    End Sub

End Class
