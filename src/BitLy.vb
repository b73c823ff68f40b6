' Shortens a URL by sending it, with the login and API key, as query parameters to the Bitly v3
' shorten endpoint and asking for a plain-text reply.
Imports System.Net

Public Class BitLy

    Public Shared Function Shrink(ByVal strUrl As String) As String
        Dim wcShrink As WebComms = New WebComms(New Uri("https://api-ssl.bitly.com/v3/shorten"))
        wcShrink.Accept = "text/plain"
        wcShrink.AddQuery("login", "YOUR_BITLY_LOGIN")
        wcShrink.AddQuery("apiKey", BITLY_API_KEY)
        wcShrink.AddQuery("longUrl", strUrl)
        wcShrink.AddQuery("format", "txt")

        Dim wcsResult As WebComms.WebCommsResult = wcShrink.SendRequest()
        ' Any status other than OK returns the long URL unchanged instead of failing.
        If wcsResult.StatusCode = HttpStatusCode.OK Then
            Return wcsResult.BodyText
        Else
            Return strUrl
        End If
    End Function
End Class
