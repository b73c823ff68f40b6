' Test helper: starts the RewardsService stand-in (stubs/RewardsService, built with this project)
' on a free port, and points the program's settings at it.
Imports System.Net

Public Class StandIn
    Public Const Email As String = "staff@example.com"
    Public Const Password As String = "secret"
    Public Const Pin As String = "1234"
    Public Const StoreName As String = "Test Store"

    Public ReadOnly Port As Integer
    Public ReadOnly Outbox As String = Path.Combine(Path.GetTempPath(), "rennovel-tests-" & Guid.NewGuid().ToString("N"), "sms-outbox.txt")
    Private ReadOnly m_pProcess As Process

    Private Shared ms_siMain As StandIn

    ''' <summary>
    ''' The stand-in shared by the tests, started on first use.
    ''' </summary>
    Public Shared ReadOnly Property Main As StandIn
        Get
            If ms_siMain Is Nothing Then ms_siMain = New StandIn("99.0")
            Return ms_siMain
        End Get
    End Property

    Public Sub New(strVersion As String)
        Port = TestSupport.FreePort()
        Dim strRoot As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(strRoot, "stubs"))
            strRoot = Path.GetDirectoryName(strRoot.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Dim psiStart As New ProcessStartInfo("dotnet", String.Format("""{0}"" {1} --store ""{2}"" --balance 1000 --multiplier 10 --email {3} --password {4} --pin {5} --version {6} --outbox ""{7}""",
            Path.Combine(strRoot, "stubs", "RewardsService", "bin", "Debug", "net10.0", "RewardsService.dll"), Port, StoreName, Email, Password, Pin, strVersion, Outbox)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        m_pProcess = Process.Start(psiStart)
        Assert.StartsWith("Listening", m_pProcess.StandardOutput.ReadLine())
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() m_pProcess.Kill()
    End Sub

    Public ReadOnly Property Address As String
        Get
            Return String.Format("http://127.0.0.1:{0}/", Port)
        End Get
    End Property

    ''' <summary>
    ''' Fresh settings that reach the stand-in as the README says: web service Custom at its
    ''' address, and it as the manual proxy for the fixed hosts.
    ''' </summary>
    Public Shared Function UseMain() As StandIn
        TestSupport.ResetSettings()
        Settings.WebServiceSource = WebServiceSource.Custom
        Settings.WebServiceCustomURI = Main.Address
        Settings.UseProxy = True
        Settings.ProxyMethod = ProxyMethodEnum.ManualProxy
        Settings.ProxyHost = "127.0.0.1"
        Settings.ProxyPort = Main.Port
        Return Main
    End Function

    ''' <summary>
    ''' Logs in as the seeded staff member from a known device and returns the account.
    ''' </summary>
    Public Shared Function SignedInAccount() As AccountSettings
        UseMain()
        Dim msrSession As MerchantSessionsResponse = LAWebService.MerchantLogin("test", "token", Settings.DeviceUid, Email, Password, Pin)
        Return New AccountSettings(msrSession.resource.authentication_token, Email, Password)
    End Function

    ''' <summary>
    ''' Plays the customer who scans the QR code and accepts the order.
    ''' </summary>
    Public Sub Accept(strToken As String)
        Using wcClient As New WebClient()
            wcClient.UploadString(Address & "guest/" & strToken, "")
        End Using
    End Sub
End Class
