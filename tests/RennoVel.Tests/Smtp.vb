' Test helper: a real SMTP server, Debian's python3-aiosmtpd, on a free port of 127.0.0.1. It
' prints each message it receives; Received collects that output.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' One server process serves the whole test run through Main, and its buffer keeps every earlier
''' message, so callers must search for text unique to their own test, such as a fresh token.
''' </summary>
Public Class Smtp
    Public ReadOnly Port As Integer
    ''' <summary>
    ''' The output-reader thread appends to this buffer while Received reads it on the test thread,
    ''' which is why every access locks on it.
    ''' </summary>
    Private ReadOnly m_sbReceived As New StringBuilder
    Private ReadOnly m_pProcess As Process

    Private Shared ms_sMain As Smtp

    Public Shared ReadOnly Property Main As Smtp
        Get
            If ms_sMain Is Nothing Then ms_sMain = New Smtp
            Return ms_sMain
        End Get
    End Property

    Private Sub New()
        Port = TestSupport.FreePort()
        Dim psiStart As New ProcessStartInfo("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:" & Port & " -c aiosmtpd.handlers.Debugging stdout") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        ' Without unbuffered output, Python could hold the printed messages in its own buffer, and
        ' Received would time out waiting for them.
        psiStart.EnvironmentVariables("PYTHONUNBUFFERED") = "1"
        m_pProcess = Process.Start(psiStart)
        AddHandler m_pProcess.OutputDataReceived, Sub(s, e)
                                                      SyncLock m_sbReceived
                                                          m_sbReceived.AppendLine(e.Data)
                                                      End SyncLock
                                                  End Sub
        m_pProcess.BeginOutputReadLine()
        ' The server is killed when the test host exits, so it does not keep the port after the
        ' run.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() m_pProcess.Kill()
        ' The constructor blocks for up to 10 seconds until a TCP connect to the port succeeds,
        ' and fails the test otherwise, so the first send cannot race the server start.
        Assert.True(Ui.WaitFor(Function()
                                   Try
                                       Using tcProbe As New TcpClient("127.0.0.1", Port)
                                           Return True
                                       End Using
                                   Catch
                                       Return False
                                   End Try
                               End Function, 10))
    End Sub

    ''' <summary>
    ''' Waits until the server has printed a message that contains strText, and returns that
    ''' message.
    ''' </summary>
    Public Function Received(strText As String) As String
        Dim strMessage As String = Nothing
        Ui.WaitFor(Function()
                       SyncLock m_sbReceived
                           ' The text is split at the Debugging handler's separator, so each chunk
                           ' holds one message; the first chunk is whatever was printed before the
                           ' first message. The first chunk that contains strText once decoded is
                           ' the result.
                           strMessage = m_sbReceived.ToString().Split(New String() {"---------- MESSAGE FOLLOWS ----------"}, StringSplitOptions.None).Select(AddressOf Decoded).FirstOrDefault(Function(m) m.Contains(strText))
                       End SyncLock
                       Return strMessage IsNot Nothing
                   End Function, 10)
        ' On timeout, the failure message includes the server's whole output so that the missing
        ' mail can be diagnosed.
        Assert.True(strMessage IsNot Nothing, "No message with " & strText & ": " & m_sbReceived.ToString())
        Return strMessage
    End Function

    ''' <summary>
    ''' The message with the text of each base64-encoded text part added after it.
    ''' </summary>
    Private Shared Function Decoded(strMessage As String) As String
        Dim sbResult As New StringBuilder(strMessage)
        ' CRs are removed so that only LF line ends remain, and a split at LF followed by "--"
        ' cuts the message at its MIME boundary lines. intBody is then the blank line that ends
        ' each part's headers.
        For Each strPart As String In strMessage.Replace(vbCr, "").Split(New String() {vbLf & "--"}, StringSplitOptions.None)
            Dim intBody As Integer = strPart.IndexOf(vbLf & vbLf)
            ' intBody > 0 skips chunks with nothing before the blank line; only base64 text parts
            ' are decoded, with whitespace removed, and the text is appended after the original
            ' message.
            If intBody > 0 AndAlso strPart.ToLowerInvariant().Contains("content-type: text/") AndAlso strPart.ToLowerInvariant().Contains("base64") Then
                sbResult.AppendLine(Encoding.UTF8.GetString(Convert.FromBase64String(String.Concat(strPart.Substring(intBody).Where(Function(c) Not Char.IsWhiteSpace(c))))))
            End If
        Next
        Return sbResult.ToString()
    End Function

    ''' <summary>
    ''' Settings that send mail through this server.
    ''' </summary>
    Public Sub UseIt()
        ' Only the email fields change, so callers usually call ResetSettings first for the other
        ' settings.
        Settings.EmailServer = "127.0.0.1"
        Settings.EmailPort = Port
        Settings.EmailUsername = "user"
        Settings.EmailPassword = "password"
        Settings.EmailFrom = "pos@example.com"
    End Sub
End Class
