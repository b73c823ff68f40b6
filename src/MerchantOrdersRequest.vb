''' <summary>
''' Order request pairing an authentication token with the order's amount and type.
''' </summary>
Public Class MerchantOrdersRequest
    Public Property authentication_token As String
    Public Property order As MerchantOrdersOrderRequest
End Class
