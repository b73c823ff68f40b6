<Collection("Program")>
Public Class SettingsFormTests

    <Fact>
    Public Sub AdministratorPasswordHashIsTheBase64OfTheSha256Digest()
        Assert.Equal("XohImNooBHFR0OVvjcYpJ3NgPQ1qq73WKhHvch0VQtg=", Crypto.SHA256("password"))
    End Sub

    <Fact>
    Public Sub EmailTestNamesTheEmptyUsername()
        TestSupport.ResetSettings()
        Using fSettings As New frmSettings
            fSettings.Show()
            fSettings.txtEmailServer.Text = "127.0.0.1"
            fSettings.txtEmailUsername.Text = ""
            Dim lTexts As List(Of String) = Ui.Answering(Sub() Ui.ClickOn(fSettings.butEmailTest), DialogResult.OK)
            Assert.Equal({"E-Mail Username is empty. Please enter your SMTP username."}, lTexts)
        End Using
    End Sub

    <Fact>
    Public Sub SavedDirectPrinterIsSelectedAgain()
        TestSupport.ResetSettings()
        Settings.PrinterEnable = True
        Settings.PrinterType = PrinterType.Direct
        Settings.PrinterName = Nothing
        Settings.SaveSettings()
        modMain.Settings = clsSettings.LoadSettings()
        Using fSettings As New frmSettings
            fSettings.Show()
            Assert.IsType(Of ReceiptPrinter.ReceiptPrinterDeviceDirect)(fSettings.cbPrinter.SelectedItem)
        End Using
    End Sub

End Class
