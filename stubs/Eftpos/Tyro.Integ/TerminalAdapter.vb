' Stand-in for the Tyro terminal adapter (Tyro.Integ): the headless adapter answers each request with the
' events a terminal would raise, on the caller's synchronization context. The amount decides the outcome:
' cents .51 are declined, .99 are cancelled at the terminal, .13 ask "SIGNATURE OK?" (YES approves, NO
' declines); any other amount is approved. AttemptCancel cancels a transaction waiting for an answer.
Imports System.Threading
Imports Tyro.Integ.Domain

Public Class TerminalAdapterHeadless

    Public Event ReceiptReturned(ByVal receipt As Receipt)
    Public Event ErrorOccured(ByVal [error] As [Error])
    Public Event NewMessage(ByVal message As String)
    Public Event QuestionAsked(ByVal question As Question)
    Public Event TransactionCompleted(ByVal transaction As Transaction)

    Private Shared s_intNextReference As Integer = 1000
    Private ReadOnly m_piInfo As POSInformation
    Private m_scContext As SynchronizationContext
    Private m_intPendingCents As Integer = -1
    Private m_strPendingKind As String

    Public Sub New(ByVal piInfo As POSInformation)
        m_piInfo = piInfo
    End Sub

    Public Function Purchase(ByVal intCents As Integer, ByVal intCashOutCents As Integer) As Boolean
        Return Begin("PURCHASE", intCents + intCashOutCents)
    End Function

    Public Function Refund(ByVal intCents As Integer) As Boolean
        Return Begin("REFUND", intCents)
    End Function

    Public Sub AnswerQuestion(ByVal strAnswer As String)
        If m_intPendingCents < 0 Then Return
        Post(Sub() Finish(If(strAnswer = "YES", "APPROVED", "DECLINED"), strAnswer = "YES"))
    End Sub

    Public Sub AttemptCancel()
        If m_intPendingCents < 0 Then Return
        Post(Sub() Finish("CANCELLED", False))
    End Sub

    ''' <summary>Returns False while another transaction is in progress, as the adapter does.</summary>
    Private Function Begin(ByVal strKind As String, ByVal intCents As Integer) As Boolean
        If m_intPendingCents >= 0 Then Return False
        m_scContext = If(SynchronizationContext.Current, New SynchronizationContext())
        m_intPendingCents = intCents
        m_strPendingKind = strKind

        Post(Sub()
                 RaiseEvent NewMessage(strKind & " " & (intCents / 100).ToString("0.00") & " - PRESENT CARD")
                 Select Case intCents Mod 100
                     Case 51 : Finish("DECLINED", False)
                     Case 99 : Finish("CANCELLED", False)
                     Case 13 : RaiseEvent QuestionAsked(New Question With {.Text = "SIGNATURE OK?", .Answers = New List(Of String) From {"YES", "NO"}})
                     Case Else : Finish("APPROVED", False)
                 End Select
             End Sub)
        Return True
    End Function

    Private Sub Finish(ByVal strResult As String, ByVal blnSignature As Boolean)
        If m_intPendingCents < 0 Then Return
        Dim intCents As Integer = m_intPendingCents
        m_intPendingCents = -1

        Dim strReference As String = Interlocked.Increment(s_intNextReference).ToString()
        Dim strAuth As String = If(strResult = "APPROVED", (intCents Mod 1000000).ToString("000000"), "")
        If strResult <> "CANCELLED" Then
            RaiseEvent ReceiptReturned(New Receipt With {
                .Text = m_piInfo.Vendor & vbCrLf & m_strPendingKind & "  $" & (intCents / 100).ToString("0.00") & vbCrLf & "REF " & strReference & "  AUTH " & strAuth & vbCrLf & strResult,
                .SignatureRequired = blnSignature})
        End If
        RaiseEvent TransactionCompleted(New Transaction With {.Result = strResult, .ReferenceNumber = strReference, .AuthorisationCode = strAuth})
    End Sub

    Private Sub Post(ByVal action As Action)
        m_scContext.Post(Sub(state) action(), Nothing)
    End Sub

End Class

Public Class TerminalAdapterSettlement

    Private Class SettlementResult
        Implements ISettlementResult

        Public Message As String

        Public Function ErrorOccurred() As Boolean Implements ISettlementResult.ErrorOccurred
            Return False
        End Function

        Public Function GetError() As [Error] Implements ISettlementResult.GetError
            Return Nothing
        End Function

        Public Function GetMessage() As String Implements ISettlementResult.GetMessage
            Return Message
        End Function
    End Class

    ''' <summary>Settles the terminal's business day at once.</summary>
    Public Function ManuallySettle() As ISettlementResult
        ' Always reports success with no error object, since ErrorOccurred is fixed at False and
        ' GetError at Nothing; the real adapter's result can report a failed settlement through
        ' those two members.
        Return New SettlementResult With {.Message = "Settlement successful for " & Date.Today.ToString("dd/MM/yyyy")}
    End Function

End Class
