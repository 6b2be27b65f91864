Imports System.Globalization
''' <summary>
''' One order with the loyalty service, as the Begin calls and GetTransactions return it. Amount
''' arrives as a string in the order responses and is parsed here.
''' </summary>
Public Class Transaction

#Region "Properties"

    Public Property ID As Integer
    Public Property Token As String
    Public Property Status As TransactionStatusEnum
    Public Property TransactionType As TransactionTypeEnum
    Public Property Amount As Decimal
    Public Property PointsEarned As Decimal
    ''' <summary>
    ''' ID of the original transaction for a refund, otherwise Nothing.
    ''' </summary>
    Public Property RefundID As Integer?
    Public Property CreatedAt As Date
    Public Property UpdatedAt As Date

#End Region

#Region "Methods"

    Friend Sub New(ByVal orResponse As MerchantOrdersOrderResponse)
        Me.New(orResponse.id, orResponse.token, orResponse.state, orResponse.amount, orResponse.points_earned, orResponse.order_type, orResponse.refund_id, orResponse.created_at, orResponse.updated_at)
    End Sub

    Friend Sub New(ByVal orResponse As MerchantGetOrdersOrdersResponse)
        Me.New(orResponse.id, orResponse.token, orResponse.state, orResponse.amount, orResponse.points_earned, orResponse.order_type, orResponse.refund_id, orResponse.created_at, orResponse.updated_at)
    End Sub

    Private Sub New(intID As Integer, strToken As String, strState As String, strAmount As String, decPointsEarned As Decimal, strOrderType As String, intRefundID As Integer?, dtCreatedAt As Date, dtUpdatedAt As Date)
        ID = intID
        Token = strToken
        Status = ParseState(strState)
        TransactionType = ParseOrderType(strOrderType)
        Amount = Decimal.Parse(strAmount, CultureInfo.InvariantCulture)
        PointsEarned = decPointsEarned
        RefundID = intRefundID
        CreatedAt = dtCreatedAt
        UpdatedAt = dtUpdatedAt
    End Sub

    ''' <summary>
    ''' The service's state strings: pending, complete, cancelled.
    ''' </summary>
    Friend Shared Function ParseState(ByVal strState As String) As TransactionStatusEnum
        Select Case strState
            Case "pending" : Return TransactionStatusEnum.Pending
            Case "complete" : Return TransactionStatusEnum.Complete
            Case "cancelled" : Return TransactionStatusEnum.Cancelled
            Case Else : Return TransactionStatusEnum.Unknown
        End Select
    End Function

    ''' <summary>
    ''' The service's order_type strings: pay_with_cash, pay_with_points, refund.
    ''' </summary>
    Friend Shared Function ParseOrderType(ByVal strOrderType As String) As TransactionTypeEnum
        Select Case strOrderType
            Case "pay_with_cash" : Return TransactionTypeEnum.PayWithCash
            Case "pay_with_points" : Return TransactionTypeEnum.PayWithPoints
            Case "refund" : Return TransactionTypeEnum.Refund
            Case Else : Return TransactionTypeEnum.Unknown
        End Select
    End Function

#End Region

End Class
