' Sends one SMS through the SMS Broadcast advanced HTTP API, passing credentials, sender name,
' recipient and message as query parameters. A non-OK status, or a reply whose first field is BAD
' or ERROR, raises SmsException; any other reply counts as sent.
Imports System.Net

Public Class SmsGateway

    Public Shared Sub Send(ByVal strTo As String, ByVal strContent As String)
        Dim wcSms As New WebComms(New Uri("https://api.smsbroadcast.com.au/api-adv.php"))
        wcSms.AddQuery("username", "YOUR_SMS_USERNAME")
        wcSms.AddQuery("password", "YOUR_SMS_PASSWORD")
        wcSms.AddQuery("to", strTo)
        wcSms.AddQuery("from", "Rennovel")
        wcSms.AddQuery("message", strContent)
        wcSms.AddQuery("maxsplit", "1")
        Dim wcsResult As WebComms.WebCommsResult = wcSms.SendRequest()
        If wcsResult.StatusCode = HttpStatusCode.OK Then
            ' Fields are colon-separated and matched ignoring case, so 'bad:x:y' throws with 'y'
            ' and 'error:z' with 'z'.
            Dim strResult() As String = wcsResult.BodyText.Split(":"c)
            If strResult(0).ToUpper() = "BAD" Then
                Throw New SmsException(strResult(2).Trim())
            End If
            If strResult(0).ToUpper() = "ERROR" Then
                Throw New SmsException(strResult(1).Trim())
            End If
        Else
            Throw New SmsException("SMS gateway failed with result code " & wcsResult.StatusCode)
        End If
        Return

    End Sub
End Class
