''' <summary>
''' Error reply from a call: error text, status, a message and a list of messages.
''' </summary>
Public Class CallError
    Public Property [error] As String
    Public Property status As String
    Public Property errors As List(Of String)
    Public Property message As String
End Class
