' Builds and sends one HTTP request per instance with Chilkat. The constructor parses the starting
' URI's query into an editable collection and sets default headers and GET. Callers then add
' headers, query pairs, a body and a method, and SendRequest merges the query back into the URI
' and sends it. Every instance shares one Chilkat.Http client, whose proxy fields SendRequest
' overwrites on each call from the application settings. The reply comes back as a WebCommsResult
' holding the status code, raw bytes and UTF-8 text.
Imports System.Collections.Specialized
Imports System.Net
Imports System.Text
Imports System.Web

Public Class WebComms

#Region "Properties"

#Region "Private"

    Private Shared ms_ueEncoding As UTF8Encoding
    ''' <summary>
    ''' Shared across instances; each request sets its proxy fields.
    ''' </summary>
    Private Shared ms_hHttp As Chilkat.Http

    ''' <summary>
    ''' Holds scheme, host, port and path; its query is replaced from m_nvcQuery at send time.
    ''' </summary>
    Private m_ubUriBuilder As UriBuilder
    Private m_hrRequest As New Chilkat.HttpRequest()
    ''' <summary>
    ''' Parsed from the URI at construction; AddQuery appends here, and a repeated name keeps both
    ''' values.
    ''' </summary>
    Private m_nvcQuery As NameValueCollection
    ''' <summary>
    ''' Request body bytes; while this is Nothing, no body is loaded.
    ''' </summary>
    Private m_abytBody As Byte()

#End Region

#End Region

#Region "Objects"

    ''' <summary>
    ''' Read-only snapshot of a reply, with the body decoded to text once, as UTF-8, when it is
    ''' constructed.
    ''' </summary>
    Public Class WebCommsResult

#Region "Constructor"

        Friend Sub New(ByVal intStatusCode As Integer, ByVal abytBody As Byte())
            StatusCode = intStatusCode
            Body = abytBody
            BodyText = Encoding.GetString(abytBody)
        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property StatusCode As Integer
        Public ReadOnly Property Body As Byte()
        Public ReadOnly Property BodyText As String

#End Region

    End Class

#End Region

#Region "Constructor"

    Public Sub New(uUri As Uri)
        m_ubUriBuilder = New UriBuilder(uUri)
        ' ParseQueryString yields a collection whose ToString re-encodes the pairs as a URL query,
        ' which SendRequest relies on.
        m_nvcQuery = HttpUtility.ParseQueryString(m_ubUriBuilder.Query)

        m_hrRequest.AddHeader("User-Agent", "Rennovel POS/" & My.Application.Info.Version.ToString(2))
        m_hrRequest.AddHeader("Accept-Charset", "utf-8")
        ' GET stays the verb until Method is set.
        m_hrRequest.HttpVerb = "GET"
        m_hrRequest.Charset = "utf-8"
        m_hrRequest.SendCharset = True
    End Sub

#End Region

#Region "Methods"

    Public Sub AddHeader(strName As String, strValue As String)
        m_hrRequest.AddHeader(strName, strValue)
    End Sub

    Public Sub AddQuery(strName As String, strValue As String)
        m_nvcQuery.Add(strName, strValue)
    End Sub

    Public Function SendRequest() As WebCommsResult
        ' Set the query onto the URI builder.
        m_ubUriBuilder.Query = m_nvcQuery.ToString

        ' Set the URI onto the request.
        m_hrRequest.SetFromUrl(m_ubUriBuilder.Uri.ToString)

        If m_abytBody IsNot Nothing Then
            m_hrRequest.LoadBodyFromBytes(m_abytBody)
        End If

        ' When UseProxy is False, the shared client's proxy is cleared.
        If modMain.Settings.UseProxy Then
            ' Because the client is shared, every branch writes both proxy fields, so no earlier
            ' request's proxy carries over.
            Select Case modMain.Settings.ProxyMethod
                Case ProxyMethodEnum.ManualProxy
                    ' Use proxy settings.
                    Http.ProxyDomain = modMain.Settings.ProxyHost
                    Http.ProxyPort = modMain.Settings.ProxyPort

                Case ProxyMethodEnum.UseSystem
                    ' Use system proxy settings. GetProxy returns the target itself when the
                    ' system has no proxy for it, and then no proxy is used.
                    With WebRequest.GetSystemWebProxy().GetProxy(m_ubUriBuilder.Uri)
                        ' For example, if the system routes the target through a proxy host on
                        ' port 8080, that host and port are used; if GetProxy hands back the
                        ' target, the domain is emptied and the port is set to 0.
                        Http.ProxyDomain = If(.Equals(m_ubUriBuilder.Uri), String.Empty, .Host)
                        Http.ProxyPort = If(.Equals(m_ubUriBuilder.Uri), 0, .Port)
                    End With

                Case Else
                    ' No proxy.
                    Http.ProxyDomain = String.Empty
                    Http.ProxyPort = 0
            End Select
        Else
            Http.ProxyDomain = String.Empty
            Http.ProxyPort = 0
        End If

        ' Send the request.
        Dim hr As Chilkat.HttpResponse
        ' Only the exact scheme "http" is sent without TLS; any other scheme, such as "https",
        ' uses TLS. The port comes from the URI, so a URI without one uses its scheme's default.
        If m_ubUriBuilder.Scheme = "http" Then
            hr = Http.SynchronousRequest(m_ubUriBuilder.Uri.Host, m_ubUriBuilder.Uri.Port, False, m_hrRequest)
        Else
            hr = Http.SynchronousRequest(m_ubUriBuilder.Uri.Host, m_ubUriBuilder.Uri.Port, True, m_hrRequest)
        End If

        ' Chilkat returns Nothing when the request fails, so this turns that case into an
        ' exception and callers get either a result or an error.
        If hr Is Nothing Then
            Throw New Exception("Could not connect to Rennovel server.")
        End If

        Return New WebCommsResult(hr.StatusCode, hr.Body)
    End Function

#End Region

#Region "Property Getters"

    ''' <summary>
    ''' Created once; False means no byte-order mark is offered as a preamble.
    ''' </summary>
    Private Shared ReadOnly Property Encoding As UTF8Encoding
        Get
            If ms_ueEncoding Is Nothing Then
                ms_ueEncoding = New UTF8Encoding(False)
            End If
            Return ms_ueEncoding
        End Get
    End Property

    ''' <summary>
    ''' The client is created and unlocked once, then shared by every instance.
    ''' </summary>
    Private Shared ReadOnly Property Http As Chilkat.Http
        Get
            If ms_hHttp Is Nothing Then
                ms_hHttp = New Chilkat.Http
                ms_hHttp.UnlockComponent("YOUR_CHILKAT_UNLOCK_CODE")
            End If
            Return ms_hHttp
        End Get
    End Property

#End Region

#Region "Property Setters/Getters"

    Public Property ContentType As String
        Get
            Return m_hrRequest.ContentType
        End Get
        Set(value As String)
            m_hrRequest.ContentType = value
        End Set
    End Property

    Public Property Accept As String
        Get
            Return m_hrRequest.GetHeaderField("Accept")
        End Get
        Set(value As String)
            ' The setter goes through AddHeader, and the getter reads the same header field back.
            m_hrRequest.AddHeader("Accept", value)
        End Set
    End Property

    Public Property Body As Byte()
        Get
            Return m_abytBody
        End Get
        Set(value As Byte())
            m_abytBody = value
        End Set
    End Property

    ''' <summary>
    ''' Converts between text and the same byte array with UTF-8, so setting BodyText replaces Body
    ''' and reading it decodes whatever Body holds.
    ''' </summary>
    Public Property BodyText As String
        Get
            Return Encoding.GetString(m_abytBody)
        End Get
        Set(value As String)
            m_abytBody = Encoding.GetBytes(value)
        End Set
    End Property

    Public Property Method As String
        Get
            Return m_hrRequest.HttpVerb
        End Get
        Set(value As String)
            m_hrRequest.HttpVerb = value
        End Set
    End Property

#End Region

End Class
