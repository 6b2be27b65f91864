' Stand-in for the PC-EFTPOS ActiveX control behind 002/003 (a device): the object that AxBrareRa.AxLanterixEft
' creates by ProgId. It keeps the properties the host sets and reads, and answers each Do call with the events
' that the control raises, on the host's synchronization context. The amount decides a sale or refund: cents
' .51 are declined, .99 are cancelled at the terminal, .13 ask "SIGNATURE OK?" (the host answers through
' DataField "1" yes, "2" no, "0" cancel, and LanterixReservedMethod1); any other amount is approved.
Imports System.Runtime.InteropServices
Imports System.Threading

<ProgId("BrareRa.LanterixEft")>
Public Class LanterixEft
    Implements BrareRa._DLanterixEft

    ''' <summary>The terminal's last transaction, kept across control instances as the terminal keeps it.</summary>
    Private Shared s_strLastTxnRef As String, s_strLastTxnType As String, s_blnLastTxnSuccess As Boolean
    Private Shared s_decLastAmount As Decimal, s_strLastAuthCode As String, s_strLastReceipt As String
    Private Shared s_intNextAuth As Integer = 100000

    Private ReadOnly m_lstSinks As New List(Of BrareRa._DLanterixEftEvents)
    Private m_scContext As SynchronizationContext
    Private m_blnWaitingForAnswer As Boolean

    Public Property TxnType As String = ""
    Public Property TxnRef As String = ""
    Public Property AmtPurchase As Decimal
    Public Property AmtCash As Decimal
    Public Property DialogType As String = ""
    Public Property DialogTitle As String = ""
    Public Property PrinterName As String = ""
    Public Property ReceiptAutoPrint As Boolean
    Public Property EnableErrorDialog As Boolean
    Public Property EnableTopmost As Boolean
    Public Property DataField As String = ""
    Public Property MessageType As Integer
    Public Property LanterixReservedString1 As String = ""
    Public Property Success As Boolean
    Public Property LastTxnSuccess As Boolean
    Public Property ResponseText As String = ""
    Public Property AuthCode As String = ""
    Public Property Receipt As String = ""

    ''' <summary>Connects an event sink, as a connection point does; returns its cookie.</summary>
    Public Function Advise(ByVal sink As BrareRa._DLanterixEftEvents) As Integer
        m_lstSinks.Add(sink)
        m_scContext = If(SynchronizationContext.Current, New SynchronizationContext())
        Return m_lstSinks.Count
    End Function

    Private Sub Raise(ByVal action As Action(Of BrareRa._DLanterixEftEvents))
        m_scContext.Post(Sub(state) m_lstSinks.ForEach(action), Nothing)
    End Sub

    Private Sub Display(ByVal strLine1 As String, ByVal strCode As String)
        Raise(Sub(s)
                  DataField = strLine1.PadRight(20).Substring(0, 20) & New String(" "c, 20)
                  LanterixReservedString1 = strCode
                  s.DisplayEvent()
              End Sub)
    End Sub

    Private Sub PrintReceipt(ByVal strType As String, ByVal strText As String)
        Raise(Sub(s) s.PrintReceiptEvent(strType))
        Raise(Sub(s)
                  Receipt = strText
                  s.PrintReceiptEvent("R")
              End Sub)
    End Sub

    Public Sub DoTransaction() Implements BrareRa._DLanterixEft.DoTransaction
        Display(If(TxnType = "R", "REFUND", "PURCHASE") & " " & (AmtPurchase + AmtCash).ToString("0.00"), "0")
        ' The cents of the total pick the outcome. For example, 12.51 gives 1251 Mod 100 = 51,
        ' which is a decline. A real terminal gets its answer from the card's bank, not from the
        ' amount.
        Select Case CInt((AmtPurchase + AmtCash) * 100) Mod 100
            Case 51 : Complete(False, "DECLINED")
            Case 99 : Complete(False, "CANCELLED")
            Case 13
                m_blnWaitingForAnswer = True
                Display("SIGNATURE OK?", "1")
            Case Else : Complete(True, "APPROVED")
        End Select
    End Sub

    ''' <summary>Sends DataField to the terminal: the answer to a question, or "0" to cancel.</summary>
    Public Sub LanterixReservedMethod1() Implements BrareRa._DLanterixEft.LanterixReservedMethod1
        If Not m_blnWaitingForAnswer Then Return
        m_blnWaitingForAnswer = False
        Select Case DataField
            Case "1" : Complete(True, "APPROVED")
            Case "2" : Complete(False, "DECLINED")
            Case Else : Complete(False, "CANCELLED")
        End Select
    End Sub

    Private Sub Complete(ByVal blnApproved As Boolean, ByVal strResponse As String)
        Dim strAuth As String = If(blnApproved, Interlocked.Increment(s_intNextAuth).ToString(), "")
        Dim strReceipt As String = If(TxnType = "R", "REFUND", "PURCHASE") & "  $" & AmtPurchase.ToString("0.00") & vbCrLf &
            If(AmtCash <> 0, "CASH  $" & AmtCash.ToString("0.00") & vbCrLf, "") & "REF " & TxnRef & "  AUTH " & strAuth & vbCrLf & strResponse

        If strResponse <> "CANCELLED" Then
            PrintReceipt("M", "MERCHANT COPY" & vbCrLf & strReceipt)
            PrintReceipt("C", "CUSTOMER COPY" & vbCrLf & strReceipt)
        End If

        Raise(Sub(s)
                  Success = blnApproved
                  ResponseText = strResponse
                  AuthCode = strAuth
                  s_strLastTxnRef = TxnRef : s_strLastTxnType = TxnType : s_blnLastTxnSuccess = blnApproved
                  s_decLastAmount = AmtPurchase : s_strLastAuthCode = strAuth : s_strLastReceipt = "CUSTOMER COPY" & vbCrLf & strReceipt
                  s.TransactionEvent()
              End Sub)
    End Sub

    ''' <summary>
    ''' Settlement here always reports success and prints its receipt without contacting any bank,
    ''' whereas a real settlement can fail.
    ''' </summary>
    Public Sub DoSettlement() Implements BrareRa._DLanterixEft.DoSettlement
        PrintReceipt("S", "SETTLEMENT " & Date.Today.ToString("dd/MM/yyyy") & vbCrLf & "SETTLEMENT SUCCESSFUL")
        Raise(Sub(s)
                  Success = True
                  ResponseText = "SETTLEMENT SUCCESSFUL"
                  s.SettlementEvent()
              End Sub)
    End Sub

    ''' <summary>
    ''' The self test always passes here, and no terminal is checked.
    ''' </summary>
    Public Sub DoSelfTest() Implements BrareRa._DLanterixEft.DoSelfTest
        Raise(Sub(s)
                  Success = True
                  ResponseText = "SELF TEST OK"
                  s.SelfTestEvent()
              End Sub)
    End Sub

    Public Sub DoGetLastTransaction() Implements BrareRa._DLanterixEft.DoGetLastTransaction
        Raise(Sub(s)
                  Success = s_strLastTxnRef IsNot Nothing
                  ResponseText = If(Success, "OK", "NO TRANSACTION")
                  TxnRef = If(s_strLastTxnRef, "")
                  TxnType = If(s_strLastTxnType, "")
                  LastTxnSuccess = s_blnLastTxnSuccess
                  AmtPurchase = s_decLastAmount
                  AuthCode = If(s_strLastAuthCode, "")
                  s.GetLastTransactionEvent()
              End Sub)
    End Sub

    Public Sub DoGetLastReceipt() Implements BrareRa._DLanterixEft.DoGetLastReceipt
        Raise(Sub(s)
                  Success = s_strLastReceipt IsNot Nothing
                  Receipt = If(s_strLastReceipt, "")
                  ResponseText = If(Success, "OK", "NO RECEIPT")
                  s.GetLastReceiptEvent()
              End Sub)
    End Sub

    Public Sub DoControlPanel() Implements BrareRa._DLanterixEft.DoControlPanel
        Raise(Sub(s)
                  Success = True
                  s.ControlPanelEvent()
              End Sub)
    End Sub

    ' The control's other requests are not used by the host: they do nothing here.
    Public Sub DoReset() Implements BrareRa._DLanterixEft.DoReset
    End Sub

    Public Sub DoCardSwipe() Implements BrareRa._DLanterixEft.DoCardSwipe
    End Sub

    Public Sub DoChequeVerify() Implements BrareRa._DLanterixEft.DoChequeVerify
    End Sub

    Public Sub DoDisplayStatus() Implements BrareRa._DLanterixEft.DoDisplayStatus
    End Sub

    Public Sub LanterixReservedMethod2() Implements BrareRa._DLanterixEft.LanterixReservedMethod2
    End Sub

    Public Sub DoLogon() Implements BrareRa._DLanterixEft.DoLogon
    End Sub

    Public Sub DoQueryCard() Implements BrareRa._DLanterixEft.DoQueryCard
    End Sub

    Public Sub DoReprintReceipt() Implements BrareRa._DLanterixEft.DoReprintReceipt
    End Sub

    Public Sub LanterixReservedMethod3() Implements BrareRa._DLanterixEft.LanterixReservedMethod3
    End Sub

    Public Sub LanterixReservedMethod4() Implements BrareRa._DLanterixEft.LanterixReservedMethod4
    End Sub

    Public Sub DoSettlementCutover() Implements BrareRa._DLanterixEft.DoSettlementCutover
    End Sub

    Public Sub DoSettlementEnquiry() Implements BrareRa._DLanterixEft.DoSettlementEnquiry
    End Sub

    Public Sub DoSettlementReconcile() Implements BrareRa._DLanterixEft.DoSettlementReconcile
    End Sub

    Public Sub DoStatus() Implements BrareRa._DLanterixEft.DoStatus
    End Sub

    Public Sub LanterixReservedMethod5() Implements BrareRa._DLanterixEft.LanterixReservedMethod5
    End Sub

    Public Sub LanterixReservedMethod6() Implements BrareRa._DLanterixEft.LanterixReservedMethod6
    End Sub

    Public Sub DoSoftwareDownload() Implements BrareRa._DLanterixEft.DoSoftwareDownload
    End Sub

    Public Sub DoSoftwareActivate() Implements BrareRa._DLanterixEft.DoSoftwareActivate
    End Sub

    Public Sub DoJournalViewer() Implements BrareRa._DLanterixEft.DoJournalViewer
    End Sub

    Public Sub DoSetupPinPad() Implements BrareRa._DLanterixEft.DoSetupPinPad
    End Sub

    Public Sub DoShowDialog(ByVal Show As Boolean) Implements BrareRa._DLanterixEft.DoShowDialog
    End Sub

    Public Sub DoDisplaySettlement() Implements BrareRa._DLanterixEft.DoDisplaySettlement
    End Sub

    Public Sub LanterixReservedMethod7() Implements BrareRa._DLanterixEft.LanterixReservedMethod7
    End Sub

    Public Sub LanterixReservedMethod8() Implements BrareRa._DLanterixEft.LanterixReservedMethod8
    End Sub

    Public Sub LanterixReservedMethod9() Implements BrareRa._DLanterixEft.LanterixReservedMethod9
    End Sub

    Public Sub DoConfigMerchant() Implements BrareRa._DLanterixEft.DoConfigMerchant
    End Sub

    Public Sub DoSetFocus(ByVal EnableFocus As Boolean) Implements BrareRa._DLanterixEft.DoSetFocus
    End Sub

    Public Sub DoSetAutoLogonTime() Implements BrareRa._DLanterixEft.DoSetAutoLogonTime
    End Sub

    Public Sub DoTestComms() Implements BrareRa._DLanterixEft.DoTestComms
    End Sub

    Public Sub DoGetPending() Implements BrareRa._DLanterixEft.DoGetPending
    End Sub

    Public Sub AboutBox() Implements BrareRa._DLanterixEft.AboutBox
    End Sub

    Public Sub DoInvokeApplet(ByVal Applet As String) Implements BrareRa._DLanterixEft.DoInvokeApplet
    End Sub

End Class
