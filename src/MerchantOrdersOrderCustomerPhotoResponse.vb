''' <summary>
''' The customer photo; only the thumb value is bound.
''' </summary>
Public Class MerchantOrdersOrderCustomerPhotoResponse
    'Get the photo in requested size (in pixels). ex: thumb="500x300"
    Public Property thumb As String
End Class
