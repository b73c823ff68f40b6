' Outcome of a call with a success flag, an error code and messages; the JSON key error is read
' into errorProperty.
Imports Newtonsoft

Public Class CallResult
    Public Property success As Boolean
    Public Property error_code As String
    Public Property errors As List(Of String)
    <Json.JsonPropertyAttribute(PropertyName:="error")>
    Public Property errorProperty As String
    Public Property message As String
End Class
