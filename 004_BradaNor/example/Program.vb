' Does the caller's part for 004_BradaNor: for each EFTPOS provider it runs a sale with cash-out, a declined and a
' cancelled sale, a refund, a settlement, a power-fail check and the control panel against the terminal stand-ins,
' and prints each TransactionResult and receipt it gets. It plays the operator: it presses Start in each dialog,
' and closes a dialog with Cancel once the terminal has answered with anything but an approval.
Imports BradaNor

Module Program

    Private m_blnNotApproved As Boolean

    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Dim tOperator As New Timer With {.Interval = 200}
        Dim hsStarted As New HashSet(Of Form)
        AddHandler tOperator.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If Not f.Visible Then Continue For
                                           Dim strButton As String = If(hsStarted.Contains(f), "butCancel", "butStart")
                                           If strButton = "butCancel" AndAlso Not m_blnNotApproved Then Continue For
                                           Dim c() As Control = f.Controls.Find(strButton, True)
                                           If c.Length > 0 AndAlso c(0).Enabled Then hsStarted.Add(f) : CType(c(0), Button).PerformClick()
                                       Next
                                   End Sub
        tOperator.Start()

        For Each pProvider As IEftposProvider In New IEftposProvider() {New clsEftposProviderPCEFTPOS, New clsEftposProviderTyro}
            Dim strName As String = pProvider.GetType().Name
            AddHandler pProvider.PrintReceipt, Sub(s, e) Console.WriteLine("  receipt (" & e.Type.ToString() & "):" & vbLf & "    " & e.Receipt.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).TrimEnd().Replace(vbLf, vbLf & "    "))
            AddHandler pProvider.TransactionComplete, Sub(s, e) m_blnNotApproved = m_blnNotApproved OrElse Not e.Success
            AddHandler pProvider.TransactionError, Sub(s, e) m_blnNotApproved = True
            pProvider.AllowCashOut = True

            Run(strName & " sale 25.50 with cash-out 20.00", Function() pProvider.PerformSale(Nothing, 25.5D, 20D))
            Dim strLastReference As String = pProvider.TransactionReference
            Run(strName & " sale 25.51 (declined at the terminal)", Function() pProvider.PerformSale(Nothing, 25.51D, 0D))
            Run(strName & " sale 25.99 (cancelled at the terminal)", Function() pProvider.PerformSale(Nothing, 25.99D, 0D))
            Run(strName & " refund 12.00", Function() pProvider.PerformRefund(Nothing, 12D, 0D))
            Run(strName & " settlement", Function() pProvider.PerformSettlement(Nothing))
            Run(strName & " power-fail check of " & strLastReference, Function() pProvider.PerformPowerFail(Nothing, strLastReference))

            Console.WriteLine(strName & " control panel")
            pProvider.ShowControlPanel(Nothing)
            Dim dtUntil As Date = Date.Now.AddMilliseconds(500)
            Do While Date.Now < dtUntil
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Console.WriteLine("  shown")
            CType(pProvider, IDisposable).Dispose()
        Next
        tOperator.Dispose()
    End Sub

    Private Sub Run(ByVal strJob As String, ByVal fJob As Func(Of TransactionResult))
        Console.WriteLine(strJob)
        m_blnNotApproved = False
        Dim trResult As TransactionResult = fJob()
        Console.WriteLine("  TransactionResult: " & trResult.Result.ToString() & If(String.IsNullOrEmpty(trResult.ErrorText), "", " (" & trResult.ErrorText & ")"))
    End Sub

End Module
