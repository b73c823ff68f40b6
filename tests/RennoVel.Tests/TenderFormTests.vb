<Collection("Program")>
Public Class TenderFormTests

    <Fact>
    Public Sub AccountChoiceCanBeCancelled()
        TestSupport.ResetSettings()
        Settings.Accounts.Add(New AccountSettings("a", "one@example.com", "p"))
        Settings.Accounts.Add(New AccountSettings("b", "two@example.com", "p"))
        Using fAccount As New frmAccountSelect
            Dim drResult As DialogResult
            Ui.Answering(Sub() drResult = fAccount.ShowDialog(), Sub(f) Ui.ClickOn(fAccount.abCancel))
            Assert.Equal(DialogResult.Cancel, drResult)
            Assert.Null(fAccount.Account)
        End Using
    End Sub

    <Fact>
    Public Sub EnterOnTheEmailKeyboardAcceptsTheAddress()
        Using fEmail As New frmEmail
            Dim drResult As DialogResult
            Ui.Answering(Sub() drResult = fEmail.ShowDialog(),
                         Sub(f)
                             Ui.Find(Of TextBox)(fEmail, "txtEMail").Text = "guest@example.com"
                             Ui.ClickOn(Ui.Find(Of Control)(fEmail.kKeyboard, "butEnter"))
                         End Sub)
            Assert.Equal(DialogResult.OK, drResult)
            Assert.Equal("guest@example.com", fEmail.EMailAddress)
        End Using
    End Sub

End Class
