Imports System.Drawing
Imports System.Xml
Imports ZXing

''' <summary>
''' Runs in the "Program" collection because the email tests change the shared Settings and use the
''' shared SMTP server.
''' </summary>
<Collection("Program")>
Public Class TemplateTests

    <Theory>
    <InlineData("VoucherEarnV2.xml")>
    <InlineData("VoucherSpendV2.xml")>
    Public Sub VoucherLayoutRendersTheTokenAsQrCode(strLayout As String)
        Dim lyaVoucher As New RennoVelLayout(strLayout)
        ' The layout is rendered at a width of 512 with the sample transaction's data. ZXing must
        ' then read back a QR code whose text is exactly the sample's Token.
        Using bmpVoucher As Bitmap = lyaVoucher.Render(512, RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, "My Store"))
            Assert.Equal(512, bmpVoucher.Width)
            Dim rResult As Result = New BarcodeReader().Decode(bmpVoucher)
            Assert.NotNull(rResult)
            Assert.Equal(Transaction.SampleTransaction.Token, rResult.Text)
        End Using
        ' Template names are found whatever their case, as FileExists finds them.
        Assert.True(TemplateFiles.FileExists(strLayout.ToLowerInvariant()))
        Assert.NotNull(TemplateFiles.Load(strLayout.ToLowerInvariant()))
    End Sub

    <Fact>
    Public Sub LayoutValueOfAnyFormattableTypeTakesItsFormat()
        ' A string value is shown as it is, so a Short 7 with format "000" must look like "007".
        Dim lyaLayout As RennoVelLayout = RennoVelLayout.LoadFromString("<Layout><text>Visits <value source=""Visits"" format=""000"" /></text></Layout>")
        ' fPng renders the layout with the given Visits value and returns the PNG bytes, so two
        ' values give equal arrays only if every pixel matches.
        Dim fPng As Func(Of Object, Byte()) = Function(objVisits)
                                                  Using bmpLayout As Bitmap = lyaLayout.Render(512, New Dictionary(Of String, Object) From {{"Visits", objVisits}}), msPng As New MemoryStream()
                                                      bmpLayout.Save(msPng, Imaging.ImageFormat.Png)
                                                      Return msPng.ToArray()
                                                  End Using
                                              End Function
        ' Equal bytes show that the Short 7 passed through the "000" format and came out as the
        ' same "007" as the ready-made string.
        Assert.Equal(fPng("007"), fPng(CShort(7)))
    End Sub

    <Fact>
    Public Sub DebugViewTintsTheLayoutLightlyAndKeepsItsTextDark()
        Dim lyaLayout As RennoVelLayout = RennoVelLayout.LoadFromString("<Layout><text>HELLO WORLD</text></Layout>")
        lyaLayout.DebugView = True
        Using bmpLayout As Bitmap = lyaLayout.Render(512, RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, "My Store"))
            ' This pixel, 10 from the right edge and halfway down, is taken to be empty layout
            ' area, so the debug tint there must keep every channel at 150 or more.
            Dim cBlank As Color = bmpLayout.GetPixel(bmpLayout.Width - 10, bmpLayout.Height \ 2)
            Assert.True(Math.Min(cBlank.R, Math.Min(cBlank.G, cBlank.B)) >= 150, $"overlay drawn dark: {cBlank}")
            ' HasDarkPixel samples every second pixel for a brightness under 0.2, so the text must
            ' still show under the tint.
            Assert.True(TestSupport.HasDarkPixel(bmpLayout), "no dark text")
        End Using
    End Sub

    <Theory>
    <InlineData("EmailEarnPoints.xslt", "You earned 120 points")>
    <InlineData("EmailSpendPoints.xslt", "You spent 450 points")>
    <InlineData("EmailSpendPointsInvoice.xslt", "Tax invoice for order 77")>
    Public Sub EmailTemplateArrivesWithSubjectTokenPointsAndQrImage(strTemplate As String, strSubject As String)
        TestSupport.ResetSettings()
        Smtp.Main.UseIt()
        ' A fresh token lets Received pick out this test's mail from those that earlier tests left
        ' on the shared server.
        Dim strToken As String = Guid.NewGuid().ToString("N")
        Dim xdVoucher As New XmlDocument
        ' The data holds both PointsEarned (120) and PointsSpent (450), so each template must
        ' choose its own field; the assert below expects 120 for the earn template and 450 for the
        ' others. The invoice subject takes OrderID 77.
        xdVoucher.LoadXml("<Voucher><OrderID>77</OrderID><Token>" & strToken & "</Token><MoneySpent>12.00</MoneySpent><PointsEarned>120</PointsEarned><PointsSpent>450</PointsSpent></Voucher>")
        Dim emMail As New clsEmail(strTemplate)
        emMail.SetDataSource(xdVoucher)
        emMail.Send("guest@example.com")

        Dim strMessage As String = Smtp.Main.Received(strToken)
        Assert.Contains("Subject: " & strSubject, strMessage)
        Assert.Contains(If(strTemplate = "EmailEarnPoints.xslt", "120", "450"), strMessage)
        ' The QR image is expected as an inline PNG part referenced by a Content-ID. Headers are
        ' compared in lowercase because their case can vary.
        Assert.Contains("content-type: image/png", strMessage.ToLowerInvariant())
        Assert.Contains("content-id: <", strMessage.ToLowerInvariant())
    End Sub

    <Theory>
    <InlineData("SmsEarnPoints.xslt", "You earned 120 points. Collect them at http://s.example/1")>
    <InlineData("SmsSpendPoints.xslt", "You spent 450 points. Your voucher: http://s.example/1")>
    Public Sub SmsTemplateGivesOneLineWithPointsAndLink(strTemplate As String, strText As String)
        Dim strSms As String = SmsFormat.GetSms(strTemplate, New XDocument(New XElement("Voucher",
            New XElement("Token", "T"), New XElement("MoneySpent", "12.00"), New XElement("PointsEarned", "120"),
            New XElement("PointsSpent", "450"), New XElement("Link", "http://s.example/1"))))
        ' Trim lets the transform emit leading or trailing whitespace while still giving exactly
        ' one line of text.
        Assert.Equal(strText, strSms.Trim())
    End Sub

    <Fact>
    Public Sub SettingsEmailTestReachesTheServer()
        ' The server details are passed as arguments, and this test sets no Settings.
        clsEmail.Test("127.0.0.1", Smtp.Main.Port, False, "user", "password", "pos@example.com", "pos@example.com", "Rennovel POS Application test", "Rennovel POS Application test was successful.")
        ' The message is found by its subject header, and its body must carry the success text.
        Assert.Contains("Rennovel POS Application test was successful.", Smtp.Main.Received("Subject: Rennovel POS Application test"))
    End Sub

End Class
