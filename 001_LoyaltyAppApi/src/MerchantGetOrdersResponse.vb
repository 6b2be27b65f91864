''' <summary>
''' Data-only shapes for merchant order calls. MerchantGetOrdersResponse holds a list of order
''' records plus metadata whose pagination gives the total count and page count.
''' MerchantOrdersRequest wraps one order (amount, order_type, optional refund_id) with an
''' authentication token, and MerchantOrdersResponse holds one order record. The list and
''' single-order records share most fields but differ in the type of customer and in
''' transaction_fee.
''' </summary>
Friend Class MerchantGetOrdersMetadataPaginationResponse
    Public Property total_count As Integer
    Public Property total_pages As Integer
End Class

Friend Class MerchantGetOrdersMetadataResponse
    Public Property pagination As MerchantGetOrdersMetadataPaginationResponse
End Class

Friend Class MerchantOrdersOrderRequest
    Public Property amount As Decimal
    Public Property order_type As String
    ''' <summary>
    ''' Nullable, so an order can be sent with no refund_id at all rather than zero.
    ''' </summary>
    Public Property refund_id As Integer?
End Class

Friend Class MerchantDeleteOrdersRequest
    Public Property authentication_token As String
End Class

Friend Class MerchantOrdersRequest
    Public Property authentication_token As String
    Public Property order As MerchantOrdersOrderRequest
End Class

Friend Class MerchantGetOrdersOrdersResponse
    Public Property id As Integer
    Public Property token As String
    Public Property state As String
    ''' <summary>
    ''' Held as String here though the request sends amount as Decimal, so callers must parse it
    ''' before doing arithmetic.
    ''' </summary>
    Public Property amount As String
    Public Property points_earned As Decimal
    Public Property customer_points As String
    Public Property customer_earned As String
    Public Property customer_paid As Decimal?
    Public Property merchant_earned As Decimal
    Public Property merchant_paid As Decimal
    Public Property merchant_points As Decimal
    ''' <summary>
    ''' Only the list record has transaction_fee; the single-order record below lacks it.
    ''' </summary>
    Public Property transaction_fee As Decimal?
    Public Property created_at As DateTime
    Public Property updated_at As DateTime
    Public Property order_type As String
    Public Property refund_id As Integer?
    ''' <summary>
    ''' Typed Object in the list record but String in the single-order record.
    ''' </summary>
    Public Property customer As Object
    Public Property order_products As Object()
End Class

Friend Class MerchantOrdersOrderResponse
    Public Property id As Integer
    Public Property token As String
    Public Property state As String
    Public Property amount As String
    Public Property points_earned As Decimal
    Public Property customer_points As String
    Public Property customer_earned As String
    Public Property customer_paid As Decimal?
    Public Property merchant_earned As Decimal
    Public Property merchant_paid As Decimal
    Public Property merchant_points As Decimal
    Public Property created_at As DateTime
    Public Property updated_at As DateTime
    Public Property order_type As String
    Public Property refund_id As Integer?
    Public Property customer As String
    Public Property order_products As Object()
End Class

Friend Class MerchantGetOrdersResponse
    ''' <summary>
    ''' Starts as an empty list, so a new instance is not Nothing here unless something assigns
    ''' Nothing.
    ''' </summary>
    Public Property orders As New List(Of MerchantGetOrdersOrdersResponse)
    Public Property metadata As MerchantGetOrdersMetadataResponse
End Class

Friend Class MerchantOrdersResponse
    Public Property order As MerchantOrdersOrderResponse
End Class
