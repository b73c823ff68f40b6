<Collection("Program")>
Public Class TenderFormTests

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
