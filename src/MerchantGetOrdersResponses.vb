''' <summary>
''' Data shapes for a paged list of orders. The top-level response holds the orders and metadata
''' whose pagination gives total counts and total pages. The constructor creates the orders list, so
''' a new instance starts with an empty, non-null list. Each order carries amounts, points, fees,
''' timestamps and an order type. Refund id, customer payment and transaction fee are nullable, and
''' customer and products are left untyped.
''' </summary>
Friend Class MerchantGetOrdersResponse
    Public Sub New()
        orders = New List(Of MerchantGetOrdersOrdersResponse)
    End Sub
    Public Property orders As List(Of MerchantGetOrdersOrdersResponse)
    Public Property metadata As MerchantGetOrdersMetadataResponse
End Class
Friend Class MerchantGetOrdersMetadataResponse
    Public Property pagination As MerchantGetOrdersMetadataPaginationResponse
End Class
Friend Class MerchantGetOrdersMetadataPaginationResponse
    Public Property total_count As Integer
    Public Property total_pages As Integer
End Class
Friend Class MerchantGetOrdersOrdersResponse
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
    Public Property transaction_fee As Decimal?
    Public Property created_at As Date
    Public Property updated_at As Date
    Public Property order_type As String
    Public Property refund_id As Integer?
    Public Property customer As Object
    Public Property order_products As Object()
End Class
