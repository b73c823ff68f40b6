<Collection("Program")>
Public Class TenderTests

    <Fact>
    Public Sub EarnShowsTheOrdersQrCodeAndAbortCancelsIt()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Settings.StoreMultiplier = 10
        Dim decBefore As Decimal = Screens.Balance(asAccount)
        Dim fTender As frmTender = Screens.StartTender(TenderModeEnum.EarnPoints, asAccount)
        Screens.EnterAmount(fTender, "5")
        Screens.WaitForPanel(fTender, "pnlQr")
        Dim qcdQr As QrCodeDisplay = Ui.Find(Of QrCodeDisplay)(fTender, "qcdQr")
        ' The token in the QR code must be exactly 32 uppercase hex characters.
        Assert.Matches("^[0-9A-F]{32}$", qcdQr.QrCodeData)
        Assert.True(qcdQr.Right <= qcdQr.Parent.ClientSize.Width AndAlso qcdQr.Bottom <= qcdQr.Parent.ClientSize.Height, $"QR {qcdQr.Bounds} outside {qcdQr.Parent.ClientSize}")
        Assert.Equal("Points Earned : 50 points", fTender.lblQrLine2.Text)
        ' The store balance has already dropped by 50 while the order is still pending; the abort
        ' below must restore it.
        Assert.Equal(decBefore - 50, Screens.Balance(asAccount))

        Ui.ClickOn(fTender.abQrAbort)
        Screens.WaitClosed(fTender)
        Assert.Equal(decBefore, Screens.Balance(asAccount))
    End Sub

    <Fact>
    Public Sub EarnQrScreenShowsTheCustomerQrPrintsAndSendsBySmsAndEmail()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Settings.CustomerQrEnable = True
        Settings.PrinterEnable = True
        Settings.PrinterType = PrinterType.Opos
        Settings.PrinterName = Microsoft.PointOfService.PosPrinter.DeviceName
        Smtp.Main.UseIt()
        ' Deleting the printer folder clears the journal, so the "CUT 95" line and the first
        ' journal line both come from this print.
        If Directory.Exists(Microsoft.PointOfService.PosPrinter.Folder) Then Directory.Delete(Microsoft.PointOfService.PosPrinter.Folder, True)
        Dim fTender As frmTender = Screens.StartTender(TenderModeEnum.EarnPoints, asAccount)
        Screens.EnterAmount(fTender, "4")
        Screens.WaitForPanel(fTender, "pnlQr")
        Dim strToken As String = Ui.Find(Of QrCodeDisplay)(fTender, "qcdQr").QrCodeData
        Assert.Equal(strToken, Screens.OpenForms(Of frmCustomerQr).Single().Token)

        Ui.ClickOn(fTender.abQrPrint)
        Assert.True(Ui.WaitFor(Function() TestSupport.PosJournal().Contains("CUT 95")), "nothing printed")
        ' The first journal line is the BITMAP entry, and its second word is the name of the kept
        ' image file inside the printer folder.
        Dim strKept As String = Path.Combine(Microsoft.PointOfService.PosPrinter.Folder, TestSupport.PosJournal().First().Split(" "c)(1))
        Using bmpKept As New Drawing.Bitmap(strKept)
            Assert.Equal(strToken, New ZXing.BarcodeReader().Decode(bmpKept).Text)
        End Using

        Ui.Answering(Sub()
                         Ui.ClickOn(fTender.abQrSms)
                         Ui.WaitFor(Function() File.Exists(StandIn.Main.Outbox) AndAlso File.ReadAllText(StandIn.Main.Outbox).Contains("0412345680"))
                     End Sub,
                     Sub(f) Screens.EnterPin(f, "0412345680"))
        ' The amount of 4 × 10 gives the 40 points in the SMS text.
        Assert.Contains("0412345680" & vbTab & "Rennovel" & vbTab & "You earned 40 points.", File.ReadAllText(StandIn.Main.Outbox))

        Ui.Answering(Sub()
                         Ui.ClickOn(fTender.abQrEmail)
                         ' The action blocks until the mail arrives, so Answering's timer is still
                         ' running when the email dialog opens.
                         Smtp.Main.Received(strToken)
                     End Sub,
                     Sub(f)
                         Ui.Find(Of TextBox)(f, "txtEMail").Text = "guest@example.com"
                         Ui.ClickOn(DirectCast(f, frmEmail).abAccept)
                     End Sub)
        Assert.Contains("You earned 40 points", Smtp.Main.Received(strToken))

        ' After the sends, the form must be back on the QR panel before it can be aborted.
        Screens.WaitForPanel(fTender, "pnlQr")
        Ui.ClickOn(fTender.abQrAbort)
        Screens.WaitClosed(fTender)
        ' Aborting the tender must also close the customer QR window.
        Assert.Empty(Screens.OpenForms(Of frmCustomerQr))
    End Sub

    <Fact>
    Public Sub EarnBeyondTheStoreBalanceAsksAndNoMakesNoOrderWhileCloseKeepsOne()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Settings.StoreMultiplier = 10
        Dim decBefore As Decimal = Screens.Balance(asAccount)
        Dim fTender As frmTender = Screens.StartTender(TenderModeEnum.EarnPoints, asAccount)
        Screens.EnterAmount(fTender, "1000000")
        Screens.WaitForPanel(fTender, "pnlQuery")
        Assert.Equal("Insufficient credit.", Ui.Find(Of Label)(fTender, "lblQueryCaption").Text)
        ' Answering the query with abQuery1 closes the form without an order, which the unchanged
        ' balance confirms.
        Ui.ClickOn(fTender.abQuery1)
        Screens.WaitClosed(fTender)
        Assert.Equal(decBefore, Screens.Balance(asAccount))

        fTender = Screens.StartTender(TenderModeEnum.EarnPoints, asAccount)
        Screens.EnterAmount(fTender, "1")
        Screens.WaitForPanel(fTender, "pnlQr")
        ' On an earn, the check button reads Close, and closing keeps the order, so the amount of
        ' 1 × 10 = 10 points stays debited.
        Assert.Equal("Close", fTender.abQrCheck.Text)
        Ui.ClickOn(fTender.abQrCheck)
        Screens.WaitClosed(fTender)
        Assert.Equal(decBefore - 10, Screens.Balance(asAccount))
    End Sub

    <Fact>
    Public Sub SpendIsCompleteOnceTheCustomerAccepts()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Dim fTender As frmTender = Screens.StartTender(TenderModeEnum.SpendPoints, asAccount)
        Screens.EnterAmount(fTender, "2")
        Screens.WaitForPanel(fTender, "pnlQr")
        Assert.Equal("Points Spent : 20 points", fTender.lblQrLine2.Text)
        Ui.ClickOn(fTender.abQrCheck)
        ' While the customer has not accepted, the check must not reach the complete panel within
        ' 2 seconds; WaitFor then returns False.
        Assert.False(Ui.WaitFor(Function() Screens.Shows(fTender, "pnlComplete"), 2), "complete while pending")
        Screens.WaitForPanel(fTender, "pnlQr")

        ' Plays the customer accepting this order's token, after which the check must reach the
        ' complete panel.
        StandIn.Main.Accept(Ui.Find(Of QrCodeDisplay)(fTender, "qcdQr").QrCodeData)
        Ui.ClickOn(fTender.abQrCheck)
        Screens.WaitForPanel(fTender, "pnlComplete")
        Assert.Equal("Redeem Complete", Ui.Find(Of Label)(fTender, "lblCompleteCaption").Text)
        Ui.ClickOn(fTender.abCompleteClose)
        Screens.WaitClosed(fTender)
    End Sub

    <Fact>
    Public Sub SpendAbortFailsTheRedeemAndCancelsTheOrder()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Dim fTender As frmTender = Screens.StartTender(TenderModeEnum.SpendPoints, asAccount)
        Screens.EnterAmount(fTender, "1")
        Screens.WaitForPanel(fTender, "pnlQr")
        Dim strToken As String = Ui.Find(Of QrCodeDisplay)(fTender, "qcdQr").QrCodeData
        Ui.ClickOn(fTender.abQrAbort)
        Screens.WaitForPanel(fTender, "pnlComplete")
        Assert.Equal("Redeem Failed", Ui.Find(Of Label)(fTender, "lblCompleteCaption").Text)
        Ui.ClickOn(fTender.abCompleteClose)
        Screens.WaitClosed(fTender)
        ' A cancelled order can no longer be accepted.
        Assert.Throws(Of Net.WebException)(Sub() StandIn.Main.Accept(strToken))
    End Sub

    <Fact>
    Public Sub DirectTenderRunsOnTheFirstAccount()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        ' The settings are saved so that the separate program process reads the account and the
        ' multiplier from the settings file.
        Settings.Accounts.Add(asAccount)
        Settings.StoreMultiplier = 10
        Settings.SaveSettings()
        Dim decBefore As Decimal = Screens.Balance(asAccount)
        ' The program runs under mono with /amount 3 /mode counter. The test waits up to 30
        ' seconds for the first account's balance to drop by 3 × 10 = 30, and kills the process
        ' either way.
        Dim pTender As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RennoVel.exe") & """ /amount 3 /mode counter") With {.UseShellExecute = False})
        Try
            Assert.True(Ui.WaitFor(Function() Screens.Balance(asAccount) = decBefore - 30, 30), "no order on the first account")
        Finally
            pTender.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub BalanceRefreshUpdatesEveryAccount()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Settings.Accounts.Add(asAccount)
        Dim blnRaised As Boolean
        AddHandler asAccount.BalanceChanged, Sub(d) blnRaised = True
        MerchantBalance.TriggerBalanceUpdate()
        ' The test waits for both the event and the store name that the refresh fills in from the
        ' service, and then the account's balance must equal the service's balance.
        Assert.True(Ui.WaitFor(Function() blnRaised AndAlso asAccount.StoreName = StandIn.StoreName))
        Assert.Equal(Screens.Balance(asAccount), asAccount.AccountBalance)
    End Sub

End Class
