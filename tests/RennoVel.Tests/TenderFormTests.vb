''' <summary>
''' Three checks on single controls outside a tender. The email dialog closes with OK and keeps the
''' address when Enter is pressed on its on-screen keyboard. The QR display and the loading
''' animation survive a zero size and still draw a readable code afterwards. ModulateBrightness
''' multiplies each colour channel by the given amount.
''' </summary>
<Collection("Program")>
Public Class TenderFormTests

    <Fact>
    Public Sub EnterOnTheEmailKeyboardAcceptsTheAddress()
        Using fEmail As New frmEmail
            Dim drResult As DialogResult
            ' ShowDialog blocks this thread, and Answering's timer hands the open dialog to the
            ' second lambda, which types the address and presses the keyboard's Enter key.
            Ui.Answering(Sub() drResult = fEmail.ShowDialog(),
                         Sub(f)
                             Ui.Find(Of TextBox)(fEmail, "txtEMail").Text = "guest@example.com"
                             Ui.ClickOn(Ui.Find(Of Control)(fEmail.kKeyboard, "butEnter"))
                         End Sub)
            Assert.Equal(DialogResult.OK, drResult)
            Assert.Equal("guest@example.com", fEmail.EMailAddress)
        End Using
    End Sub

    <Fact>
    Public Sub QrCodeAndLoadingAnimationTakeAZeroSizeAndDrawAgainAfterIt()
        Using qcdQr As New QrCodeDisplay(), laWait As New LoadingAnimation()
            ' Both controls are first set to a zero size, then the QR display is resized. The
            ' ZXing decode below proves that it draws correctly again.
            qcdQr.Size = Drawing.Size.Empty
            laWait.Size = Drawing.Size.Empty
            qcdQr.Size = New Drawing.Size(200, 200)
            qcdQr.QrCodeData = "T"
            Using bmpQr As New Drawing.Bitmap(200, 200)
                qcdQr.DrawToBitmap(bmpQr, New Drawing.Rectangle(0, 0, 200, 200))
                Assert.Equal("T", New ZXing.BarcodeReader().Decode(bmpQr).Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ModulateBrightnessScalesEachChannelByTheAmount()
        Assert.Equal(Drawing.Color.FromArgb(100, 150, 200).ToArgb(), ModulateBrightness(Drawing.Color.FromArgb(100, 150, 200), 1).ToArgb())
        ' An amount of 0.5 halves each channel: 100, 150 and 200 become 50, 75 and 100.
        Assert.Equal(Drawing.Color.FromArgb(50, 75, 100).ToArgb(), ModulateBrightness(Drawing.Color.FromArgb(100, 150, 200), 0.5).ToArgb())
    End Sub

End Class
