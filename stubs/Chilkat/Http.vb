' Stand-in for the Chilkat HTTP component (not served by NuGet). It has only the members that
' src/WebComms.vb calls, and does real HTTP through System.Net's HttpWebRequest.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net

Namespace Global.Chilkat

    Public Class Http
        Public Property ProxyDomain As String = String.Empty
        Public Property ProxyPort As Integer

        ''' <summary>
        ''' No key is made or accepted here: the stand-in is never unlocked, and nothing else
        ''' depends on it.
        ''' </summary>
        Public Function UnlockComponent(ByVal strCode As String) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Sends the request to domain:port, over TLS when ssl is True, through the proxy when
        ''' ProxyDomain is set. Every HTTP status comes back as a response; Nothing only when no
        ''' HTTP response arrives. The server's certificate is not verified.
        ''' </summary>
        Public Function SynchronousRequest(ByVal strDomain As String, ByVal intPort As Integer, ByVal blnSsl As Boolean, ByVal hrRequest As HttpRequest) As HttpResponse
            Dim ubUri As New UriBuilder(If(blnSsl, "https", "http"), strDomain, intPort)
            Dim strPath As String = hrRequest.Path
            Dim intQuery As Integer = strPath.IndexOf("?"c)
            If intQuery >= 0 Then
                ubUri.Path = strPath.Substring(0, intQuery)
                ubUri.Query = strPath.Substring(intQuery + 1)
            Else
                ubUri.Path = strPath
            End If

            Dim hwr As HttpWebRequest = CType(WebRequest.Create(ubUri.Uri), HttpWebRequest)
            hwr.Method = hrRequest.HttpVerb
            hwr.ServerCertificateValidationCallback = Function(s, c, ch, e) True
            If String.IsNullOrEmpty(ProxyDomain) Then
                hwr.Proxy = Nothing
            Else
                hwr.Proxy = New WebProxy(ProxyDomain, ProxyPort)
            End If
            For Each kvpHeader As KeyValuePair(Of String, String) In hrRequest.Headers
                Select Case kvpHeader.Key.ToLowerInvariant()
                    Case "user-agent" : hwr.UserAgent = kvpHeader.Value
                    Case "accept" : hwr.Accept = kvpHeader.Value
                    Case Else : hwr.Headers(kvpHeader.Key) = kvpHeader.Value
                End Select
            Next

            Try
                If hrRequest.Body IsNot Nothing Then
                    If Not String.IsNullOrEmpty(hrRequest.ContentType) Then
                        hwr.ContentType = hrRequest.ContentType & If(hrRequest.SendCharset AndAlso Not String.IsNullOrEmpty(hrRequest.Charset), "; charset=" & hrRequest.Charset, "")
                    End If
                    hwr.ContentLength = hrRequest.Body.Length
                    Using sBody As Stream = hwr.GetRequestStream()
                        sBody.Write(hrRequest.Body, 0, hrRequest.Body.Length)
                    End Using
                End If
                Using wr As HttpWebResponse = CType(hwr.GetResponse(), HttpWebResponse)
                    Return New HttpResponse(wr)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                Using wr As HttpWebResponse = CType(ex.Response, HttpWebResponse)
                    Return New HttpResponse(wr)
                End Using
            Catch ex As WebException
                Return Nothing
            End Try
        End Function
    End Class

    Public Class HttpRequest
        Friend ReadOnly Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend Path As String = "/"
        Friend Body As Byte()

        Public Property HttpVerb As String = "GET"
        Public Property Charset As String
        Public Property SendCharset As Boolean
        Public Property ContentType As String

        ''' <summary>
        ''' A header added again replaces the earlier value.
        ''' </summary>
        Public Sub AddHeader(ByVal strName As String, ByVal strValue As String)
            Headers(strName) = strValue
        End Sub

        Public Function GetHeaderField(ByVal strName As String) As String
            Dim strValue As String = Nothing
            Headers.TryGetValue(strName, strValue)
            Return strValue
        End Function

        ''' <summary>
        ''' Takes the path and query of the URL; the host is given to SynchronousRequest.
        ''' </summary>
        Public Sub SetFromUrl(ByVal strUrl As String)
            Path = New Uri(strUrl).PathAndQuery
        End Sub

        Public Function LoadBodyFromBytes(ByVal abytBody As Byte()) As Boolean
            Body = abytBody
            Return True
        End Function
    End Class

    Public Class HttpResponse
        Public ReadOnly Property StatusCode As Integer
        Public ReadOnly Property Body As Byte()

        Friend Sub New(ByVal wr As HttpWebResponse)
            StatusCode = CInt(wr.StatusCode)
            Using sBody As Stream = wr.GetResponseStream(), msBody As New MemoryStream()
                sBody.CopyTo(msBody)
                Body = msBody.ToArray()
            End Using
        End Sub
    End Class

End Namespace
