Imports System.Net

''' <summary>
''' Runs in the "Program" collection because the tests change the shared Settings and, in the update
''' test, WebRequest.DefaultWebProxy.
''' </summary>
<Collection("Program")>
Public Class WebServiceTests

    <Fact>
    Public Sub LoginFromANewDeviceNeedsThePin()
        StandIn.UseMain()
        Dim gDevice As Guid = Guid.NewGuid()
        Dim exNew As LAException = Assert.Throws(Of LAException)(Function() LAWebService.MerchantLogin("test", "t", gDevice, StandIn.Email, StandIn.Password))
        Assert.Equal("new_device", exNew.ErrorCode)

        Dim msrSession As MerchantSessionsResponse = LAWebService.MerchantLogin("test", "t", gDevice, StandIn.Email, StandIn.Password, StandIn.Pin)
        Assert.False(String.IsNullOrEmpty(msrSession.resource.authentication_token))
        Assert.Equal(10D, msrSession.resource.store_multiplier)
        ' The device is known now.
        Assert.Equal(StandIn.Email, LAWebService.MerchantLogin("test", "t", gDevice, StandIn.Email, StandIn.Password).resource.email)
    End Sub

    <Fact>
    Public Sub ClientErrorsAreRaisedWithTheirCodeAndMessage()
        StandIn.UseMain()
        Dim exWrong As LAException = Assert.Throws(Of LAException)(Function() LAWebService.MerchantLogin("test", "t", Guid.NewGuid(), StandIn.Email, "wrong"))
        Assert.Equal("invalid_credentials", exWrong.ErrorCode)
        Assert.Equal("Invalid e-mail or password.", exWrong.Message)
        ' An unknown token must also raise an LAException.
        Assert.Throws(Of LAException)(Function() LAWebService.GetMerchantInfo("no-such-token"))
    End Sub

    <Fact>
    Public Sub ServerErrorsAreRaisedWithTheirStatus()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        ' amount × multiplier overflows on the service.
        Dim exError As LAException = Assert.Throws(Of LAException)(Function() LAWebService.CreateOrder("counter", Decimal.MaxValue, asAccount.AuthToken))
        ' For a server error, ErrorCode carries the HTTP status as text.
        Assert.Equal("500", exError.ErrorCode)
    End Sub

    <Fact>
    Public Sub MerchantInfoAndPinCheck()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Dim mmrInfo As MerchantMeResponse = LAWebService.GetMerchantInfo(asAccount.AuthToken)
        Assert.Equal(StandIn.StoreName, mmrInfo.staff.username)
        ' VerifyPinCode returns a message string for both outcomes instead of throwing.
        Assert.Equal("Ok", LAWebService.VerifyPinCode(asAccount.AuthToken, StandIn.Pin))
        Assert.Equal("The PIN code is incorrect.", LAWebService.VerifyPinCode(asAccount.AuthToken, "0000"))
    End Sub

    <Fact>
    Public Sub OrderIsFoundPendingThenAcceptedAndCannotBeCancelledOnceAccepted()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Dim moorOrder As MerchantOrdersOrderResponse = LAWebService.CreateOrder("loyalty", 2.5D, asAccount.AuthToken).order
        ' An amount of 2.5 × 10 gives 25 for customer_paid.
        Assert.Equal(25D, moorOrder.customer_paid.Value)
        Assert.Equal("pending", LAWebService.GetOrderStatus(moorOrder, asAccount.AuthToken))
        StandIn.Main.Accept(moorOrder.token)
        Assert.Equal("accepted", LAWebService.GetOrderStatus(moorOrder, asAccount.AuthToken))
        ' Once the customer has accepted, cancelling the order must raise an LAException.
        Assert.Throws(Of LAException)(Sub() LAWebService.CancelOrder(moorOrder.id, asAccount.AuthToken))
    End Sub

    <Fact>
    Public Sub CancelledCounterOrderAmongSeveralPages()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Dim moorFirst As MerchantOrdersOrderResponse = LAWebService.CreateOrder("counter", 0.01D, asAccount.AuthToken).order
        ' The first order is followed by 26 more, so the status lookup must find it among 27
        ' counter orders.
        For intOrder As Integer = 1 To 26
            LAWebService.CreateOrder("counter", 0.01D, asAccount.AuthToken)
        Next
        LAWebService.CancelOrder(moorFirst.id, asAccount.AuthToken)
        Assert.Equal("cancelled", LAWebService.GetOrderStatus(moorFirst, asAccount.AuthToken))
    End Sub

    <Fact>
    Public Sub ProxyIsLeftOutWhenTurnedOffOrWhenTheSystemHasNone()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Dim fProxy As Func(Of String) = Function()
                                            LAWebService.GetMerchantInfo(asAccount.AuthToken)
                                            ' After a call, the proxy used is read from WebComms'
                                            ' private shared Chilkat.Http field through
                                            ' reflection.
                                            Return CType(GetType(WebComms).GetField("ms_hHttp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Chilkat.Http).ProxyDomain
                                        End Function
        Assert.Equal("127.0.0.1", fProxy())
        Settings.UseProxy = False
        ' With the proxy turned off, no proxy domain is set.
        Assert.Equal("", fProxy())
        Settings.UseProxy = True
        Settings.ProxyMethod = ProxyMethodEnum.UseSystem
        ' With UseSystem, the test expects an empty proxy domain, which holds only where the
        ' machine has no system proxy.
        Assert.Equal("", fProxy())
    End Sub

    <Fact>
    Public Sub SmsGoesToTheOutboxAndABadNumberIsRefused()
        Dim siService As StandIn = StandIn.UseMain()
        SmsGateway.Send("0412345678", "You earned 10 points")
        Assert.Contains("0412345678" & vbTab & "Rennovel" & vbTab & "You earned 10 points", File.ReadAllText(siService.Outbox))
        ' A number the gateway cannot parse raises an SmsException with the message "Invalid
        ' Number".
        Dim exBad As SmsException = Assert.Throws(Of SmsException)(Sub() SmsGateway.Send("not-a-number", "x"))
        Assert.Equal("Invalid Number", exBad.Message)
    End Sub

    <Fact>
    Public Sub ShortLinkRedirectsToTheLongOne()
        StandIn.UseMain()
        Dim strShort As String = BitLy.Shrink("http://app.rewards.example/guest/ABC")
        Dim hwr As HttpWebRequest = CType(WebRequest.Create(strShort), HttpWebRequest)
        ' Redirects are not followed, so the Location header can be read. Setting Proxy to Nothing
        ' sends the request straight to the short link's host.
        hwr.AllowAutoRedirect = False
        hwr.Proxy = Nothing
        Using hwrResponse As HttpWebResponse = CType(hwr.GetResponse(), HttpWebResponse)
            Assert.Equal("http://app.rewards.example/guest/ABC", hwrResponse.Headers("Location"))
        End Using
    End Sub

    <Theory>
    <InlineData("99.0", True)>
    <InlineData("0.1", False)>
    Public Sub UpdateIsOfferedOnlyForANewerVersion(strVersion As String, blnOffered As Boolean)
        Dim siManifest As StandIn = If(strVersion = "99.0", StandIn.Main, New StandIn(strVersion))
        Dim wpDefault As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", siManifest.Port)
        Try
            Dim auUpdate As New AutoUpdate("http://updates.example/cosu/AdvanceInstaller/RennoVel Pos/update.txt", "RennoVel Updater.exe")
            Dim blnRaised As Boolean
            ' The flag is set only when the offered version is exactly 99.0.
            AddHandler auUpdate.UpdateAvailable, Sub(s, e) blnRaised = (e.UpdateVersion = New Version(99, 0))
            auUpdate.StartUpdateCheck()
            ' For 0.1, WaitFor runs the full 5 seconds and must return False.
            Assert.Equal(blnOffered, Ui.WaitFor(Function() blnRaised, 5))
        Finally
            WebRequest.DefaultWebProxy = wpDefault
        End Try
    End Sub

End Class
