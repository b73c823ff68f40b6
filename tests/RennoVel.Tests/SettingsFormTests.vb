<Collection("Program")>
Public Class SettingsFormTests

    <Fact>
    Public Sub AdministratorPasswordHashIsTheBase64OfTheSha256Digest()
        ' Fixes the hash format: Base64 of the SHA-256 digest, so saved hashes must match this
        ' exact string.
        Assert.Equal("XoeWqHplFNHY5IWjtjQaZ9PbRJ1vl04TUdVxxv0DWlx=", Crypto.SHA256("password"))
    End Sub

    <Fact>
    Public Sub EmailTestNamesTheEmptyUsername()
        TestSupport.ResetSettings()
        Using fSettings As New frmSettings
            fSettings.Show()
            fSettings.txtEmailServer.Text = "127.0.0.1"
            ' The server is filled in, so the only missing field is the username, and the message
            ' must name it.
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
        ' A direct printer has no name, so the form must find it by type after a save and reload.
        Settings.PrinterName = Nothing
        Settings.SaveSettings()
        ' Reloading from disk proves that the saved file, not the in-memory object, brings the
        ' direct printer back.
        modMain.Settings = clsSettings.LoadSettings()
        Using fSettings As New frmSettings
            fSettings.Show()
            Assert.IsType(Of ReceiptPrinter.ReceiptPrinterDeviceDirect)(fSettings.cbPrinter.SelectedItem)
        End Using
        ' A stored value missing from its list stays as it was when OK is pressed.
        Using fDirect As New frmSettingsDirect With {.ComPort = "COM9", .BaudRate = 0, .DataBits = 8, .WidthDots = 512}
            fDirect.Show()
            Ui.ClickOn(Ui.Find(Of Button)(fDirect, "butOk"))
            Assert.Equal("COM9", fDirect.ComPort)
            ' BaudRate 0 is in no list, and COM9 may not exist; both must survive OK unchanged.
            Assert.Equal(0, fDirect.BaudRate)
        End Using
    End Sub

    <Fact>
    Public Sub OkSavesTheChangesAndTheHashedPasswordWhileCancelDoesNot()
        TestSupport.ResetSettings()
        ' Writes a baseline file so the cancel check below reads a file that exists.
        Settings.SaveSettings()
        ' OK with no password typed sets none.
        Using fSettings As New frmSettings
            fSettings.Show()
            Ui.ClickOn(Ui.Find(Of Button)(fSettings, "butOk"))
        End Using
        ' An empty hash means no password is set.
        Assert.Equal("", Settings.AdministratorPasswordHash)
        Using fSettings As New frmSettings
            fSettings.Show()
            fSettings.txtEmailServer.Text = "cancelled.example"
            Ui.ClickOn(Ui.Find(Of Button)(fSettings, "butCancel"))
        End Using
        ' Cancel must not write the file, so the typed server is absent from it.
        Assert.DoesNotContain("cancelled.example", File.ReadAllText(clsSettings.SettingsFile))

        Using fSettings As New frmSettings
            fSettings.Show()
            fSettings.txtEmailServer.Text = "smtp.example"
            ' Ctrl+Alt+Shift+U opens the web-service URI dialog from the keyboard; the answer sets
            ' a custom URI and confirms it.
            Ui.Answering(Sub() Ui.Raise(fSettings, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.Alt Or Keys.Shift Or Keys.U)),
                         Sub(f)
                             Dim fUri As frmSettingsWebServiceUri = DirectCast(f, frmSettingsWebServiceUri)
                             fUri.WebServiceSource = WebServiceSource.Custom
                             fUri.WebServiceCustomURI = "http://127.0.0.1:8765/"
                             Ui.ClickOn(Ui.Find(Of Button)(f, "butOk"))
                         End Sub)
            ' Both password boxes must match for OK to accept the new password.
            fSettings.cbAdminPassRequired.Checked = True
            fSettings.txtAdminPassword1.Text = "letmein"
            fSettings.txtAdminPassword2.Text = "letmein"
            Ui.ClickOn(Ui.Find(Of Button)(fSettings, "butOk"))
        End Using
        Dim strXml As String = File.ReadAllText(clsSettings.SettingsFile)
        Assert.Contains("<EmailServer>smtp.example</EmailServer>", strXml)
        Assert.Contains("<WebServiceSource>Custom</WebServiceSource>", strXml)
        Assert.Contains("<WebServiceCustomURI>http://127.0.0.1:8765/</WebServiceCustomURI>", strXml)
        Assert.Contains("<AdministratorPasswordHash>" & Crypto.SHA256("letmein") & "</AdministratorPasswordHash>", strXml)
        ' Only the hash is stored; the password itself never appears in the file.
        Assert.DoesNotContain("letmein", strXml)
    End Sub

    <Fact>
    Public Sub SettingsOpenFromTheButtonOnlyWithTheAdministratorPassword()
        TestSupport.ResetSettings()
        Settings.AdministratorPasswordRequired = True
        Settings.AdministratorPasswordHash = Crypto.SHA256("letmein")
        Screens.WithButton(
            Sub(b)
                Dim mnuSettings As ToolStripMenuItem = Ui.Field(Of ToolStripMenuItem)(b, "mnuSettings")
                ' Cancelling the password prompt must leave Settings closed.
                Ui.Answering(Sub() mnuSettings.PerformClick(), Sub(f) Ui.ClickOn(DirectCast(f, frmPassword).btnCancel))
                Assert.Empty(Screens.OpenForms(Of frmSettings))

                Dim lTexts As List(Of String) = Ui.Answering(
                    Sub() mnuSettings.PerformClick(),
                    Sub(f)
                        If TypeOf f Is frmPassword Then
                            Dim fPassword As frmPassword = DirectCast(f, frmPassword)
                            fPassword.txtPassword.Text = "wrong"
                            Ui.ClickOn(fPassword.btnOK)
                            ' A wrong password keeps the prompt open, so the right one can be
                            ' typed in the same form.
                            Assert.True(fPassword.Visible)
                            fPassword.txtPassword.Text = "letmein"
                            Ui.ClickOn(fPassword.btnOK)
                        Else
                            f.DialogResult = DialogResult.OK
                        End If
                    End Sub)
                ' The error text is the second captured text; the OK answer to it lets the flow go
                ' on to the correct password.
                Assert.Equal("The password is incorrect.", lTexts(1))
                Assert.Single(Screens.OpenForms(Of frmSettings))
            End Sub)
    End Sub

    <Fact>
    Public Sub AccountIsAddedThroughLoginWithTheNewDevicePinAndRemoved()
        StandIn.UseMain()
        Settings.Accounts.Add(New AccountSettings("other", "other@example.com", "p"))
        Using fAccounts As New frmSettingsAccounts
            fAccounts.Show()
            Dim lForms As New List(Of Type)
            Ui.Answering(Sub() Ui.ClickOn(fAccounts.butAdd),
                         Sub(f)
                             lForms.Add(f.GetType())
                             If TypeOf f Is frmLogin Then
                                 Dim fLogin As frmLogin = DirectCast(f, frmLogin)
                                 fLogin.txtUsername.Text = StandIn.Email
                                 fLogin.txtPassword.Text = StandIn.Password
                                 Ui.ClickOn(fLogin.butLogin)
                             Else
                                 Screens.EnterPin(f, StandIn.Pin)
                             End If
                         End Sub)
            ' Adding an account goes through login and then PIN entry, with no other form in
            ' between.
            Assert.Equal({GetType(frmLogin), GetType(frmPin)}, lForms)
            ' The new account is appended after the existing "other" account, at index 1.
            Assert.Equal(StandIn.Email, Settings.Accounts(1).UserName)
            Assert.Equal(StandIn.StoreName, LAWebService.GetMerchantInfo(Settings.Accounts(1).AuthToken).staff.username)
            Assert.Contains("<UserName>" & StandIn.Email & "</UserName>", File.ReadAllText(clsSettings.SettingsFile))

            ' Deleting index 1 removes only the new account, from both the list and the file.
            fAccounts.lbAccounts.SelectedIndex = 1
            Ui.ClickOn(fAccounts.butDelete)
            Assert.Equal("other@example.com", Settings.Accounts.Single().UserName)
            Assert.Equal(1, fAccounts.lbAccounts.Items.Count)
            Assert.DoesNotContain(StandIn.Email, File.ReadAllText(clsSettings.SettingsFile))

            fAccounts.lbAccounts.SelectedIndex = 0
            Ui.ClickOn(fAccounts.butDelete)
            Assert.Empty(Settings.Accounts)
            Assert.Equal(0, fAccounts.lbAccounts.Items.Count)
            ' With the list empty, Delete is disabled, so there is no selection to remove.
            Assert.False(fAccounts.butDelete.Enabled)
            Assert.DoesNotContain("<UserName>", File.ReadAllText(clsSettings.SettingsFile))
        End Using
    End Sub

    <Fact>
    Public Sub AboutOpensOnceAndAgainAfterItIsClosed()
        TestSupport.ResetSettings()
        Screens.WithButton(
            Sub(b)
                Dim mnuAbout As ToolStripMenuItem = Ui.Field(Of ToolStripMenuItem)(b, "mnuAbout")
                mnuAbout.PerformClick()
                ' A second click while About is open must not open another form, as the Single
                ' below checks.
                mnuAbout.PerformClick()
                Dim fAbout As frmAbout = Screens.OpenForms(Of frmAbout).Single()
                Ui.ClickOn(fAbout.btnClose)
                ' Closing disposes the form, so the next click must create a new instance.
                Assert.True(fAbout.IsDisposed)
                mnuAbout.PerformClick()
                Assert.NotSame(fAbout, Screens.OpenForms(Of frmAbout).Single())
            End Sub)
    End Sub

End Class
