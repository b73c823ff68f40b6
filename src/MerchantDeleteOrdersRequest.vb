''' <summary>
''' Request body carrying only an authentication token, for deleting orders.
''' </summary>
Friend Class MerchantDeleteOrdersRequest
    Public Property authentication_token As String
End Class
