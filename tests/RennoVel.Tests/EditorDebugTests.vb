Imports Microsoft.PointOfService

<Collection("Program")>
Public Class EditorDebugTests

    <Fact>
    Public Sub EditorPreviewsTypedLayoutShowsErrorsAndSavesAndOpensFiles()
        TestSupport.ResetSettings()
        ' A GUID in the name keeps parallel or repeated runs from sharing a file.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "layout-" & Guid.NewGuid().ToString("N") & ".xml")
        Dim strLayout As String = "<Layout><text>Hello <value source=""StoreName"" /></text><qrcode source=""Token"" /></Layout>"
        Using fEditor As New frmEditor
            fEditor.Show()
            fEditor.txtLayout.Text = "<Layout><bogus /></Layout>"
            ' Rendering follows the typed text; the wait allows up to 5 seconds for the error
            ' naming the unknown element.
            Assert.True(Ui.WaitFor(Function() fEditor.lblResult.Text.Contains("""bogus"" not understood"), 5))
            ' A layout that fails to render leaves no image in the preview.
            Assert.Null(fEditor.pbOutput.Image)

            fEditor.txtLayout.Text = strLayout
            Assert.True(Ui.WaitFor(Function() fEditor.lblResult.Text = "Render OK", 5))
            ' The preview is 512 wide, which matches the printer width asserted in the printing
            ' tests.
            Assert.Equal(512, fEditor.pbOutput.Image.Width)
            Assert.True(PaintsDark(fEditor.pbOutput))

            ' Ui.ChooseFile answers the save dialog with the temp path, and the file must then
            ' hold the typed layout exactly.
            Ui.Answering(Sub() fEditor.mnuFileSave.PerformClick(), Sub(f) Ui.ChooseFile(f, strFile))
            Assert.Equal(strLayout, File.ReadAllText(strFile))

            fEditor.mnuFileNew.PerformClick()
            ' File > New replaces the text, so the reopened file below must restore it from disk.
            Assert.DoesNotContain("Hello", fEditor.txtLayout.Text)
            Ui.Answering(Sub() fEditor.mnuFileOpen.PerformClick(), Sub(f) Ui.ChooseFile(f, strFile))
            Assert.Equal(strLayout, fEditor.txtLayout.Text)
        End Using
        File.Delete(strFile)
    End Sub

    <Fact>
    Public Sub DebugFormSendsTheEarnSmsAndShowsTheVoucher()
        Dim asAccount As AccountSettings = StandIn.SignedInAccount()
        Settings.Accounts.Add(asAccount)
        Settings.PrinterType = PrinterType.Opos
        Settings.PrinterName = PosPrinter.DeviceName
        Using fDebug As New frmDebug
            fDebug.Show()
            fDebug.txtMobile.Text = "0412345679"
            Ui.ClickOn(fDebug.butSendEarnText)
            Assert.Matches("0412345679\tRennovel\tYou earned 1 points\. Collect them at http://127\.0\.0\.1:\d+/s/", File.ReadAllLines(StandIn.Main.Outbox).Last())

            Dim intWidth As Integer
            Dim blnPaints As Boolean
            Ui.Answering(Sub() Ui.ClickOn(fDebug.butViewEarnVoucherV2),
                         Sub(f)
                             intWidth = DirectCast(f, frmDebugImage).VoucherBitmap.Width
                             blnPaints = PaintsDark(DirectCast(f, frmDebugImage).pbImage)
                             ' Setting DialogResult closes the modal image form so Answering can
                             ' return.
                             f.DialogResult = DialogResult.OK
                         End Sub)
            Assert.Equal(512, intWidth)
            Assert.True(blnPaints)
        End Using
    End Sub

    ''' <summary>
    ''' Whether the picture box, as the screen shows it, has a dark pixel.
    ''' </summary>
    Private Function PaintsDark(pbBox As PictureBox) As Boolean
        ' Refresh and DoEvents make the box paint now, so the screen capture below sees its
        ' current image.
        pbBox.Refresh()
        Application.DoEvents()
        ' Intersecting with the primary screen keeps the copy within the screen's bounds when part
        ' of the box lies off-screen.
        Dim rShown As Drawing.Rectangle = Drawing.Rectangle.Intersect(pbBox.RectangleToScreen(pbBox.ClientRectangle), Screen.PrimaryScreen.Bounds)
        Using bScreen As New Drawing.Bitmap(rShown.Width, rShown.Height), gScreen As Drawing.Graphics = Drawing.Graphics.FromImage(bScreen)
            gScreen.CopyFromScreen(rShown.Location, Drawing.Point.Empty, rShown.Size)
            Return TestSupport.HasDarkPixel(bScreen)
        End Using
    End Function

End Class
