''' <summary>
''' Nested as the order field of MerchantOrdersRequest.
''' </summary>
Public Class MerchantOrdersOrderRequest
    'The amount of the order (in dollars)
    Public Property amount As Decimal
    'The type of order. Must be one of sale, refund, reload, or fuel
    Public Property order_type As String
End Class
