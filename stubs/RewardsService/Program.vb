' Stand-in for the servers RennoVel talks to and that cannot be had here: the rewards web service,
' the SMS gateway, the URL shortener and the update manifest. It listens on 127.0.0.1 and is also
' an HTTP proxy (absolute-form requests, and CONNECT answered with TLS under a self-signed
' certificate), routing each request by its host. State lives in memory (Service.vb).
'
' Usage: RewardsService PORT [--store NAME] [--balance N] [--multiplier N] [--email E]
'        [--password P] [--pin N] [--username U] [--version X] [--outbox FILE]
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Module Program

    Private m_cCertificate As X509Certificate2
    Private m_sService As Service

    Sub Main(astrArgs As String())
        Dim intPort As Integer = Integer.Parse(astrArgs(0))
        Dim dicOptions As New Dictionary(Of String, String)
        For intArg As Integer = 1 To astrArgs.Length - 2 Step 2
            dicOptions(astrArgs(intArg).TrimStart("-"c)) = astrArgs(intArg + 1)
        Next
        m_sService = New Service(intPort, dicOptions)
        m_cCertificate = MakeCertificate()

        Dim tlListener As New TcpListener(IPAddress.Loopback, intPort)
        tlListener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:{0}/", intPort)
        Do
            Dim tcClient As TcpClient = tlListener.AcceptTcpClient()
            Dim tThread As New Thread(Sub() Serve(tcClient)) With {.IsBackground = True}
            tThread.Start()
        Loop
    End Sub

    Private Function MakeCertificate() As X509Certificate2
        Using rsaKey As RSA = RSA.Create(2048)
            Dim crRequest As New CertificateRequest("CN=RewardsService stand-in", rsaKey, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
            Using cCert As X509Certificate2 = crRequest.CreateSelfSigned(DateTimeOffset.Now.AddDays(-1), DateTimeOffset.Now.AddYears(1))
                Return X509CertificateLoader.LoadPkcs12(cCert.Export(X509ContentType.Pfx), Nothing)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' One connection: a CONNECT opens a TLS tunnel whose requests go to the tunnelled host;
    ''' other requests are answered directly. Every answer closes the connection.
    ''' </summary>
    Private Sub Serve(tcClient As TcpClient)
        Try
            Using tcClient
                Dim sStream As Stream = tcClient.GetStream()
                Dim rRequest As Request = Request.Read(sStream, Nothing)
                If rRequest Is Nothing Then Return
                If rRequest.Method = "CONNECT" Then
                    Dim abytOk As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    sStream.Write(abytOk, 0, abytOk.Length)
                    Using ssTls As New SslStream(sStream)
                        ' The same self-signed certificate is presented for every tunnelled host,
                        ' whereas a public server presents one issued for its own name.
                        ssTls.AuthenticateAsServer(m_cCertificate)
                        rRequest = Request.Read(ssTls, rRequest.Target.Split(":"c)(0))
                        If rRequest IsNot Nothing Then m_sService.Handle(rRequest).Write(ssTls)
                    End Using
                Else
                    m_sService.Handle(rRequest).Write(sStream)
                End If
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        End Try
    End Sub

End Module

Public Class Request
    Public Method As String
    Public Target As String
    Public Host As String
    Public Path As String
    Public Query As New Specialized.NameValueCollection
    Public Body As String = ""

    ''' <summary>
    ''' Reads one request. An absolute-form target gives the host; else the Host header, or
    ''' strTunnelHost inside a CONNECT tunnel.
    ''' </summary>
    Public Shared Function Read(sStream As Stream, strTunnelHost As String) As Request
        Dim strLine As String = ReadLine(sStream)
        If String.IsNullOrEmpty(strLine) Then Return Nothing
        Dim astrParts As String() = strLine.Split(" "c)
        Dim rRequest As New Request With {.Method = astrParts(0), .Target = astrParts(1), .Host = strTunnelHost}
        Dim intLength As Integer
        Do
            strLine = ReadLine(sStream)
            If String.IsNullOrEmpty(strLine) Then Exit Do
            Dim intColon As Integer = strLine.IndexOf(":"c)
            Dim strName As String = strLine.Substring(0, intColon).Trim().ToLowerInvariant()
            Dim strValue As String = strLine.Substring(intColon + 1).Trim()
            If strName = "content-length" Then intLength = Integer.Parse(strValue)
            If strName = "host" AndAlso rRequest.Host Is Nothing Then rRequest.Host = strValue.Split(":"c)(0)
        Loop
        If intLength > 0 Then
            Dim abytBody(intLength - 1) As Byte
            Dim intRead As Integer
            While intRead < intLength
                Dim intCount As Integer = sStream.Read(abytBody, intRead, intLength - intRead)
                If intCount = 0 Then Exit While
                intRead += intCount
            End While
            rRequest.Body = Encoding.UTF8.GetString(abytBody, 0, intRead)
        End If
        Dim strPathAndQuery As String = rRequest.Target
        If rRequest.Method <> "CONNECT" AndAlso Uri.IsWellFormedUriString(rRequest.Target, UriKind.Absolute) Then
            Dim uTarget As New Uri(rRequest.Target)
            rRequest.Host = uTarget.Host
            strPathAndQuery = uTarget.PathAndQuery
        End If
        Dim intQuery As Integer = strPathAndQuery.IndexOf("?"c)
        rRequest.Path = Uri.UnescapeDataString(If(intQuery >= 0, strPathAndQuery.Substring(0, intQuery), strPathAndQuery))
        If intQuery >= 0 Then rRequest.Query = Web.HttpUtility.ParseQueryString(strPathAndQuery.Substring(intQuery + 1))
        Return rRequest
    End Function

    Private Shared Function ReadLine(sStream As Stream) As String
        Dim msLine As New MemoryStream
        Do
            Dim intByte As Integer = sStream.ReadByte()
            If intByte < 0 Then Exit Do
            If intByte = 10 Then Exit Do
            If intByte <> 13 Then msLine.WriteByte(CByte(intByte))
        Loop
        Return Encoding.ASCII.GetString(msLine.ToArray())
    End Function
End Class

Public Class Response
    Public Status As Integer
    Public ContentType As String
    Public Body As String
    Public Location As String

    Public Sub New(intStatus As Integer, strContentType As String, strBody As String)
        Status = intStatus
        ContentType = strContentType
        Body = strBody
    End Sub

    Public Sub Write(sStream As Stream)
        Dim abytBody As Byte() = Encoding.UTF8.GetBytes(Body)
        Dim sbHead As New StringBuilder
        sbHead.AppendFormat("HTTP/1.1 {0} {1}" & vbCrLf, Status, CType(Status, HttpStatusCode).ToString())
        sbHead.Append("Content-Type: " & ContentType & "; charset=utf-8" & vbCrLf)
        sbHead.Append("Content-Length: " & abytBody.Length & vbCrLf)
        If Location IsNot Nothing Then sbHead.Append("Location: " & Location & vbCrLf)
        sbHead.Append("Connection: close" & vbCrLf & vbCrLf)
        Dim abytHead As Byte() = Encoding.ASCII.GetBytes(sbHead.ToString())
        sStream.Write(abytHead, 0, abytHead.Length)
        sStream.Write(abytBody, 0, abytBody.Length)
        sStream.Flush()
    End Sub
End Class
