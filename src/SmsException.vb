''' <summary>
''' Carries the error text that SmsGateway.Send takes from a failed gateway reply or a non-OK HTTP
''' status.
''' </summary>
Public Class SmsException
    Inherits Exception
    Public Sub New(ByVal strError As String)
        MyBase.New(strError)
    End Sub
End Class
