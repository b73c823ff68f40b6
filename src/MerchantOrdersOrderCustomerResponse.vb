''' <summary>
''' Customer summary with a numeric id, a username and a photo string.
''' </summary>
Public Class MerchantOrdersOrderCustomerResponse
    Public Property id As Integer
    Public Property username As String
    Public Property photo As String
End Class
