Imports System.Drawing
Imports Microsoft.PointOfService
Imports ZXing

' The raw-printer tests need cupsd with the README's "Raw" queue on /tmp/rennovel-raw.bin
' (.ci/run sets it up).
<Collection("Program")>
Public Class PrintingTests

    ''' <summary>
    ''' Name of the print queue that the raw tests target.
    ''' </summary>
    Private Const RAW_QUEUE As String = "Raw"
    ''' <summary>
    ''' File that receives the Raw queue's output; the tests read the job's bytes from it.
    ''' </summary>
    Private Const RAW_FILE As String = "/tmp/rennovel-raw.bin"

    ''' <summary>
    ''' Left half black and right half white, so raster rows have a known pattern: with width 16,
    ''' each row is 8 dark pixels then 8 light.
    ''' </summary>
    Private Shared Function HalfBlackBitmap(intWidth As Integer, intHeight As Integer) As Bitmap
        Dim bmp As New Bitmap(intWidth, intHeight)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.FillRectangle(Brushes.Black, 0, 0, intWidth \ 2, intHeight)
        End Using
        Return bmp
    End Function

    <Fact>
    Public Sub BitmapPrintsOnOposAtTheLineWidthThenCuts()
        TestSupport.ResetSettings()
        If Directory.Exists(PosPrinter.Folder) Then Directory.Delete(PosPrinter.Folder, True)
        Dim rpdPrinter As ReceiptPrinter.ReceiptPrinterDevice = ReceiptPrinter.GetPrinter(PosPrinter.DeviceName, PrinterType.Opos)
        ' The OPOS line width is 512 dots, which sets the scale for the bitmap below.
        Assert.Equal(512, ReceiptPrinter.GetPrinterWidthPixels(rpdPrinter))
        Using bmp As Bitmap = HalfBlackBitmap(256, 100)
            ' A 256-wide bitmap is scaled to the 512-dot line: 512 / 256 = 2, so the 100-row
            ' height becomes 200, as asserted below.
            ReceiptPrinter.PrintBitmap(rpdPrinter, bmp)
        End Using
        Dim astrJournal As String() = TestSupport.PosJournal()
        Assert.StartsWith("BITMAP ", astrJournal(0))
        ' The job must end with the cut entry after the image.
        Assert.Equal("CUT 95", astrJournal.Last())
        Using bmpKept As New Bitmap(Path.Combine(PosPrinter.Folder, astrJournal(0).Split(" "c)(1)))
            Assert.Equal(512, bmpKept.Width)
            Assert.Equal(200, bmpKept.Height)
        End Using
    End Sub

    <Fact>
    Public Sub UserReceiptTemplateRendersAndPrintsOnOpos()
        TestSupport.ResetSettings()
        ' The voucher printer reads an earn-points template from this settings path; the test
        ' writes its own and deletes it in Finally.
        Dim strTemplate As String = Path.Combine(clsSettings.SettingsFolder, "Templates", "ReceiptEarnPoints.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(strTemplate))
        Try
            ' A template that fails to render leaves the printer free for the next voucher.
            File.WriteAllText(strTemplate, "<Receipt><text size=""big"">Thank you</text></Receipt>")
            ' A size given as a word instead of a number is expected to make the print call raise
            ' FormatException.
            Assert.Throws(Of System.FormatException)(Sub() ReceiptPrinter.PrintVoucher(ReceiptPrinter.GetPrinter(PosPrinter.DeviceName, PrinterType.Opos), "RECEIPT-TOKEN", TenderModeEnum.EarnPoints, 12.5D, 125D))
            File.WriteAllText(strTemplate, "<Receipt><text align=""center"" size=""2"">Thank you</text>" &
                                           "<box><text>Spent <value source=""dollars"" format=""0.00"" /></text><text>Earned <value source=""points"" format=""0"" /> points</text></box>" &
                                           "<qrcode width=""0.6"" align=""center"" /></Receipt>")
            ' Renders at 384 dots with amount 12.5 and points 125, without printing, so the layout
            ' can be measured and decoded.
            Using bmpReceipt As Bitmap = ReceiptFormat.RenderReceiptBitmap(384, "RECEIPT-TOKEN", TenderModeEnum.EarnPoints, 12.5D, 125D, False)
                Assert.Equal(384, bmpReceipt.Width)
                ' A lower bound only, since the exact height depends on font metrics.
                Assert.True(bmpReceipt.Height > 230, "the text, the box and the QR code")
                ' Decoding the QR code from the bitmap proves the token is encoded in it.
                Assert.Equal("RECEIPT-TOKEN", New BarcodeReader().Decode(bmpReceipt).Text)
            End Using
            ' Clears the journal so this print's BITMAP entry is at index 0.
            If Directory.Exists(PosPrinter.Folder) Then Directory.Delete(PosPrinter.Folder, True)
            ReceiptPrinter.PrintVoucher(ReceiptPrinter.GetPrinter(PosPrinter.DeviceName, PrinterType.Opos), "RECEIPT-TOKEN", TenderModeEnum.EarnPoints, 12.5D, 125D)
            Using bmpKept As New Bitmap(Path.Combine(PosPrinter.Folder, TestSupport.PosJournal()(0).Split(" "c)(1)))
                Assert.Equal("RECEIPT-TOKEN", New BarcodeReader().Decode(bmpKept).Text)
            End Using
            ' Printing through the template still ends with the same cut as a plain bitmap.
            Assert.Equal("CUT 95", TestSupport.PosJournal().Last())
        Finally
            File.Delete(strTemplate)
        End Try
    End Sub

    <Fact>
    Public Sub ReceiptLaysOutANestedBoxOnceAndReadsDotDecimalsInAnyCulture()
        Dim strTemplate As String = Path.Combine(clsSettings.SettingsFolder, "Templates", "ReceiptEarnPoints.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(strTemplate))
        ' Writes a template and returns the rendered height, so two layouts can be compared by
        ' height alone.
        Dim fHeight As Func(Of String, Integer) = Function(strXml)
                                                      File.WriteAllText(strTemplate, strXml)
                                                      Using bmpReceipt As Bitmap = ReceiptFormat.RenderReceiptBitmap(384, "T", TenderModeEnum.EarnPoints, 1D, 1D, False)
                                                          Return bmpReceipt.Height
                                                      End Using
                                                  End Function
        ' Saved so the German culture set below cannot leak into later tests.
        Dim ciCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' The inner box adds its inset (3) above and below the text, and no second copy of it.
            Assert.Equal(fHeight("<Receipt><box><text>Hi</text></box></Receipt>") + 6, fHeight("<Receipt><box><box><text>Hi</text></box></box></Receipt>"))
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            ' In de-DE the comma is the decimal separator, so "0.5" must be read
            ' culture-invariantly: half of 384 is 192, and the square QR code's height equals its
            ' width.
            Assert.Equal(192, fHeight("<Receipt><qrcode width=""0.5"" /></Receipt>"))
            ' The order amount "12.50" must also be read with a dot decimal under de-DE.
            Assert.Equal(12.5D, New Transaction(New MerchantOrdersOrderResponse With {.order_type = "counter", .amount = "12.50", .created_at = Date.Now}).Amount)
        Finally
            ' Restored in Finally so that a failed assertion still resets the culture.
            Threading.Thread.CurrentThread.CurrentCulture = ciCulture
            File.Delete(strTemplate)
        End Try
    End Sub

    <Fact>
    Public Sub RawPrinterGetsEscPosRasterAndTheRawCut()
        TestSupport.ResetSettings()
        ' The two cut settings differ, so the job's last byte shows which one the raw path uses;
        ' 33 must appear and 48 must not.
        Settings.RawPrintCutDots = 33
        Settings.DirectPrintCutDots = 48
        ' Empties the queue's output file so the length check below sees only this job.
        File.WriteAllBytes(RAW_FILE, New Byte() {})
        Dim rpdPrinter As ReceiptPrinter.ReceiptPrinterDevice = ReceiptPrinter.GetPrinter(RAW_QUEUE, PrinterType.Raw)
        Assert.NotNull(rpdPrinter)
        Using bmp As Bitmap = HalfBlackBitmap(16, 2)
            ReceiptPrinter.PrintBitmap(rpdPrinter, bmp)
        End Using
        ' Printing through the queue completes after the call returns, so this waits up to 10
        ' seconds for bytes to arrive.
        Assert.True(Ui.WaitFor(Function() New FileInfo(RAW_FILE).Length > 0, 10), "the job reached the queue's file")
        ' The whole job must be exactly: the raster header for 16×2, the two rows of one dark byte
        ' and one light byte, then the cut command ending in 33.
        Assert.Equal(New Byte() {29, 118, &H30, 0, 2, 0, 2, 0, &HFF, 0, &HFF, 0, 29, 86, &H41, 33}, File.ReadAllBytes(RAW_FILE))
    End Sub

    <Fact>
    Public Sub SettingsTestPrintUsesTheRawDialogsCutAndOkSavesIt()
        TestSupport.ResetSettings()
        File.WriteAllBytes(RAW_FILE, New Byte() {})
        Using fSettings As New frmSettings
            fSettings.Show()
            fSettings.cbPrintingEnable.Checked = True
            ' Picks the raw device named "Raw" from the combo box's bound list, the same list the
            ' form offers the user.
            fSettings.cbPrinter.SelectedItem = CType(fSettings.cbPrinter.DataSource, List(Of ReceiptPrinter.ReceiptPrinterDevice)).OfType(Of ReceiptPrinter.ReceiptPrinterDeviceRaw).First(Function(p) p.Name = RAW_QUEUE)
            Ui.Answering(Sub() Ui.ClickOn(fSettings.butPrinterSettings),
                         Sub(f)
                             ' The cut value set in the raw dialog must reach both the test print
                             ' and the saved settings.
                             DirectCast(f, frmSettingsRaw).nudCut.Value = 21
                             Ui.ClickOn(Ui.Find(Of Button)(f, "butOk"))
                         End Sub)
            Ui.ClickOn(Ui.Find(Of Button)(fSettings, "butTestPrint"))
            ' The form reports success after handing off the job, before the queue has written
            ' anything.
            Assert.Equal("Success", fSettings.lblPrintResult.Text)
            Assert.True(Ui.WaitFor(Function() New FileInfo(RAW_FILE).Length > 0, 10), "the job reached the queue's file")
            Dim abytJob As Byte() = File.ReadAllBytes(RAW_FILE)
            ' Only the raster header is checked here, because the test page's body depends on the
            ' form's layout.
            Assert.Equal(New Byte() {29, 118, &H30, 0, 64, 0}, abytJob.Take(6))
            ' The last four bytes are the cut command, ending in the 21 chosen in the dialog, not
            ' the default.
            Assert.Equal(New Byte() {29, 86, &H41, 21}, abytJob.Skip(abytJob.Length - 4))
            Ui.ClickOn(Ui.Find(Of Button)(fSettings, "butOk"))
        End Using
        Assert.Equal(PrinterType.Raw, Settings.PrinterType)
        Assert.Equal(RAW_QUEUE, Settings.PrinterName)
        ' OK saves the printer type, queue name and cut value chosen in the form.
        Assert.Equal(21, Settings.RawPrintCutDots)
    End Sub

    <Fact>
    Public Sub SettingsTestPrintReachesTheDefaultPrinterInAutomaticPaperMode()
        TestSupport.ResetSettings()
        ' Automatic paper mode takes the width from the printer instead of the manual setting, so
        ' the next line checks that it finds one.
        Settings.PrinterPaperManual = False
        Assert.True(ReceiptPrinter.GetPrinterWidthPixels(ReceiptPrinter.GetPrinter("", PrinterType.WindowsDefault)) > 0, "the default printer has a width")
        Dim strFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' One second earlier, so that a PDF stamped within the same second as the start still
        ' counts.
        Dim datStart As Date = Date.Now.AddSeconds(-1)
        Using fSettings As New frmSettings
            fSettings.Show()
            fSettings.cbPrintingEnable.Checked = True
            fSettings.cbPrinter.SelectedItem = CType(fSettings.cbPrinter.DataSource, List(Of ReceiptPrinter.ReceiptPrinterDevice)).OfType(Of ReceiptPrinter.ReceiptPrinterDeviceWindowsDefault).First()
            Ui.ClickOn(Ui.Find(Of Button)(fSettings, "butTestPrint"))
            Assert.Equal("Success", fSettings.lblPrintResult.Text)
        End Using
        ' Waits up to 30 seconds for a new file in ~/PDF, which is where the default printer is
        ' expected to write its output.
        Assert.True(Ui.WaitFor(Function() Directory.Exists(strFolder) AndAlso Directory.GetFiles(strFolder).Any(Function(f) File.GetLastWriteTime(f) >= datStart), 30), "a PDF in ~/PDF")
    End Sub

    <Fact>
    Public Sub RawJobToAnUnknownPrinterRaises()
        Using bmp As Bitmap = HalfBlackBitmap(16, 2)
            ' An unknown queue name must raise, not print silently to nowhere.
            Assert.ThrowsAny(Of Exception)(Sub() ReceiptPrinter.PrintBitmapRaw(New ReceiptPrinter.ReceiptPrinterDeviceRaw("NoSuchPrinter"), bmp, 10))
        End Using
    End Sub

End Class
