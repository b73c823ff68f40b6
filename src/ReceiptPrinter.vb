' Lists, finds and prints to receipt printers reached four ways: OPOS service objects, Windows
' print queues through PrintDocument, raw output to an installed queue, and a serial COM port.
' Devices are small descriptor objects, and each object's concrete type alone picks the print
' path; PrintBitmap, PrintVoucher and GetPrinterWidthPixels each branch on that type. Vouchers are
' drawn by ReceiptFormat, either straight onto the page graphics or into a bitmap sized to the
' device's dot width, and bitmaps pass through ThresholdBitmap before printing. Widths, cut
' amounts and serial settings come from Settings unless an overload passes them in. OPOS work
' always runs Open, Claim, enable, work, Release, then Close.
Imports System.Drawing.Printing
Imports Microsoft.PointOfService
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing

Public Class ReceiptPrinter

#Region "Class Storage"

#Region "Printer Enabling Constants"

  ''' <summary>
  ''' When True, Windows output is drawn into a half-width band and width queries report half the
  ''' width; while False, those branches never run.
  ''' </summary>
  Const ENABLE_HALF_SIZE = False

#End Region

#Region "Printer Device Classes"

  ''' <summary>
  ''' Describes one printer choice and holds only names; the concrete subclass decides which print
  ''' routine handles it.
  ''' </summary>
  Public MustInherit Class ReceiptPrinterDevice
    ''' <summary>
    ''' Key used to find the device again: the queue name for Windows and Raw, the service object
    ''' name for OPOS. It is never set for Direct, so it stays Nothing there.
    ''' </summary>
    Protected m_strName As String
    Protected m_strDisplayName As String
    Protected Sub New()

    End Sub
    Public ReadOnly Property Name As String
      Get
        Return Me.m_strName
      End Get
    End Property

    Public ReadOnly Property DisplayName As String
      Get
        Return Me.m_strDisplayName
      End Get
    End Property

    ''' <summary>
    ''' Returns the prefixed display name, so lists that show these objects show that text.
    ''' </summary>
    Public Overrides Function ToString() As String
      Return Me.m_strDisplayName
    End Function
  End Class

  Public Class ReceiptPrinterDeviceOpos
    Inherits ReceiptPrinterDevice

    ''' <summary>
    ''' The logical names are appended in parentheses only when at least one is supplied; for
    ''' example, name X with logical names A and B gives "OPOS: X (A, B)".
    ''' </summary>
    Friend Sub New(ByVal strName As String, ByVal astrLogicalNames As String())
      Me.m_strName = strName
      Me.m_strDisplayName = "OPOS: " & strName

      If Not astrLogicalNames Is Nothing AndAlso astrLogicalNames.Length > 0 Then
        Me.m_strDisplayName &= " (" & String.Join(", ", astrLogicalNames) & ")"
      End If
    End Sub

    ''' <summary>
    ''' Unlike DisplayName, the text from ToString leaves out the logical names.
    ''' </summary>
    Public Overrides Function ToString() As String
      Return "OPOS: " & Me.Name
    End Function
  End Class

  Public Class ReceiptPrinterDeviceWindows
    Inherits ReceiptPrinterDevice

    Friend Sub New(ByVal strName As String)
      Me.m_strName = strName
      Me.m_strDisplayName = "Windows: " & strName
    End Sub
  End Class

  Public Class ReceiptPrinterDeviceRaw
    Inherits ReceiptPrinterDevice

    Friend Sub New(ByVal strName As String)
      Me.m_strName = strName
      Me.m_strDisplayName = "Raw: " & strName
    End Sub
  End Class

  ''' <summary>
  ''' The serial port and line settings come from Settings or from the overloads of
  ''' PrintBitmapDirect and PrintDirect, so this device carries no name.
  ''' </summary>
  Public Class ReceiptPrinterDeviceDirect
    Inherits ReceiptPrinterDevice

    Friend Sub New()
      Me.m_strDisplayName = "Direct COM Printing"
    End Sub
  End Class

  ''' <summary>
  ''' This derives from the Windows device, so every TypeOf test for ReceiptPrinterDeviceWindows
  ''' also matches it. Code that targets a named queue checks for this type and leaves PrinterName
  ''' unset, which keeps the system default printer.
  ''' </summary>
  Public Class ReceiptPrinterDeviceWindowsDefault
    Inherits ReceiptPrinterDeviceWindows

    Friend Sub New()
      MyBase.New("(default printer)")
    End Sub
  End Class

  ''' <summary>
  ''' PrintDocument that draws one page: the bitmap when Bitmap is set, otherwise a voucher built
  ''' from Token, TenderMode, Tender and Points.
  ''' </summary>
  Private Class Document
    Inherits PrintDocument

    Public Property Token As String
    Public Property TenderMode As TenderModeEnum
    Public Property Tender As Decimal
    Public Property Points As Decimal

    Public Property Bitmap As Bitmap

    Friend Sub New()
      ' Default constructor
    End Sub

    Friend Sub New(ByVal strToken As String, ByVal tmeTenderMode As TenderModeEnum, ByVal decTenderAmount As Decimal, ByVal decPoints As Decimal)
      MyBase.New()
      Me.Token = strToken
      Me.TenderMode = tmeTenderMode
      Me.Tender = decTenderAmount
      Me.Points = decPoints
    End Sub

    Friend Sub New(ByVal bBitmap As Bitmap)
      MyBase.New()

      Me.Bitmap = bBitmap
    End Sub

    ''' <summary>
    ''' The target rectangle comes either from the manual paper settings, with a fixed height of
    ''' 10000, or from the page's printable area, in the units of the page graphics.
    ''' </summary>
    Protected Overrides Sub OnPrintPage(e As System.Drawing.Printing.PrintPageEventArgs)
      Dim rManual As Rectangle

      MyBase.OnPrintPage(e)

      If Settings.PrinterPaperManual Then
        rManual = New Rectangle(Settings.PrinterPaperLeft, Settings.PrinterPaperTop, Settings.PrinterPaperWidth, 10000)
      Else
        Dim rfArea As RectangleF = GetPrintableArea(Me.DefaultPageSettings)
        rManual = New Rectangle(rfArea.X, rfArea.Y, rfArea.Width, rfArea.Height)
      End If

      ' Halving the width and then adding half the new width moves X by a quarter of the old
      ' width: width 400 at X 0 becomes width 200 at X 100, which centres the band.
      If ENABLE_HALF_SIZE Then
        rManual.Width = rManual.Width / 2
        rManual.X = rManual.X + rManual.Width / 2
      End If

      If Not Me.Bitmap Is Nothing Then
        ' Height is scaled by the same factor as width, which keeps the aspect ratio: a 576 by
        ' 1000 bitmap in a 288-wide area is drawn 500 tall.
        Dim iBitmapHeight As Integer = Me.Bitmap.Height * (CSng(rManual.Width) / CSng(Me.Bitmap.Width))

        e.Graphics.DrawImage(Me.Bitmap, rManual.X, rManual.Y, rManual.Width, iBitmapHeight)
      Else
        ' With no bitmap, the receipt is drawn directly onto the page graphics inside the
        ' rectangle.
        ReceiptFormat.RenderReceipt(e.Graphics, rManual, Me.Token, Me.TenderMode, Me.Tender, Me.Points, False)
      End If
    End Sub
  End Class

#End Region

#End Region

#Region "Static functionality"

#Region "Class Enumeration"

  ''' <summary>
  ''' List order is the system default, then each installed queue as a Windows device, then the OPOS
  ''' service objects, then the single Direct entry, then each installed queue again as a Raw
  ''' device.
  ''' </summary>
  Public Shared Function EnumPrinters() As List(Of ReceiptPrinterDevice)
    Dim lRet As New List(Of ReceiptPrinterDevice)

    lRet.Add(New ReceiptPrinterDeviceWindowsDefault)

    lRet.AddRange(EnumPrintersWindows)
    lRet.AddRange(EnumPrintersOpos)

    lRet.Add(New ReceiptPrinterDeviceDirect)

    lRet.AddRange(EnumPrintersRaw)

    Return lRet
  End Function

#End Region

#Region "Get Printer"
  ''' <summary>
  ''' Rebuilds a device from a stored name and type. WindowsDefault and Direct ignore strName.
  ''' Nothing is returned when no enumerated device has that name or when the type matches no case.
  ''' </summary>
  Public Shared Function GetPrinter(ByVal strName As String, ByVal ptType As PrinterType) As ReceiptPrinterDevice
    Select Case ptType
      Case PrinterType.WindowsDefault
        Return New ReceiptPrinterDeviceWindowsDefault
      Case PrinterType.Windows
        For Each p In EnumPrintersWindows()
          If p.Name = strName Then Return p
        Next
      Case PrinterType.Opos
        For Each p In EnumPrintersOpos()
          If p.Name = strName Then Return p
        Next
      Case PrinterType.Direct
        Return New ReceiptPrinterDeviceDirect
      Case PrinterType.Raw
        For Each p In EnumPrintersRaw()
          If p.Name = strName Then Return p
        Next
    End Select

    Return Nothing
  End Function

  ''' <summary>
  ''' The page's printable area, or the whole paper where Mono leaves PrintableArea empty.
  ''' </summary>
  Private Shared Function GetPrintableArea(psPage As PageSettings) As RectangleF
    If psPage.PrintableArea.IsEmpty Then Return New RectangleF(0, 0, psPage.PaperSize.Width, psPage.PaperSize.Height)
    Return psPage.PrintableArea
  End Function

  ''' <summary>
  ''' Converts the printable area from hundredths of an inch to dots, using the highest resolution
  ''' the queue reports, or 72 dpi when it reports none. For example, 280 hundredths wide at 203 dpi
  ''' gives 280 * 2.03 = 568.4 dots.
  ''' </summary>
  Public Shared Function GetPrintArea(ByVal rpdwDevice As ReceiptPrinterDeviceWindows) As RectangleF
    Using pd As New PrintDocument
      If Not TypeOf rpdwDevice Is ReceiptPrinterDeviceWindowsDefault Then
        pd.PrinterSettings.PrinterName = rpdwDevice.Name
      End If

      ' Sorting on X and then Y means ties in horizontal resolution go to the larger vertical one;
      ' FirstOrDefault gives Nothing when the list is empty.
      Dim prHighest As PrinterResolution = (From pr In pd.PrinterSettings.PrinterResolutions
                                             Select prRes = CType(pr, PrinterResolution) Order By _
                                           prRes.X Descending,
                                           prRes.Y Descending Select prRes).FirstOrDefault

      Dim fX, fY As Single

      If prHighest IsNot Nothing Then
        fX = prHighest.X / 100
        fY = prHighest.Y / 100
      Else
        fX = 0.72
        fY = 0.72
      End If

      Dim rfArea As RectangleF = GetPrintableArea(pd.DefaultPageSettings)
      Return New RectangleF(rfArea.X * fX, rfArea.Y * fY, rfArea.Width * fX, rfArea.Height * fY)
    End Using
  End Function
#End Region

#Region "Enumerate Printers"

  ''' <summary>
  ''' Any exception during OPOS discovery is swallowed, and the method returns whatever devices were
  ''' added before it, possibly none.
  ''' </summary>
  Private Shared Function EnumPrintersOpos() As ReceiptPrinterDeviceOpos()
    Dim lReturn As New List(Of ReceiptPrinterDeviceOpos)

    Try
      Dim peExplorer As New PosExplorer
      For Each di As DeviceInfo In peExplorer.GetDevices("PosPrinter")
        lReturn.Add(New ReceiptPrinterDeviceOpos(di.ServiceObjectName, di.LogicalNames))
      Next
    Catch ex As Exception
      ' Just return nothing
    End Try

    Return lReturn.ToArray
  End Function

  Private Shared Function EnumPrintersWindows() As ReceiptPrinterDeviceWindows()
    Dim lReturn As New List(Of ReceiptPrinterDeviceWindows)

    ' This reads the same installed queues as EnumPrintersRaw; the two lists differ only in
    ' wrapper type, and the wrapper type selects the print path.
    For Each strPrinter As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
      lReturn.Add(New ReceiptPrinterDeviceWindows(strPrinter))
    Next

    Return lReturn.ToArray
  End Function

  Private Shared Function EnumPrintersRaw() As ReceiptPrinterDeviceRaw()
    Dim lReturn As New List(Of ReceiptPrinterDeviceRaw)

    For Each strPrinter As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
      lReturn.Add(New ReceiptPrinterDeviceRaw(strPrinter))
    Next

    Return lReturn.ToArray
  End Function

#End Region

#Region "Interaction"

#Region "General"

  ''' <summary>
  ''' Picks the first service object whose name matches and returns it unopened, so callers must
  ''' Open, Claim and enable it, and Close it afterwards.
  ''' </summary>
  Private Shared Function InternalGetPrinterOpos(ByVal rpdoDevice As ReceiptPrinterDeviceOpos) As PosPrinter
    Dim peExplorer As New PosExplorer

    For Each di As DeviceInfo In peExplorer.GetDevices("PosPrinter")
      If rpdoDevice.Name = di.ServiceObjectName Then
        Return CType(peExplorer.CreateInstance(di), PosPrinter)
      End If
    Next

    Return Nothing
  End Function

  ''' <summary>
  ''' Gives the dot width a receipt bitmap should be rendered at for this device; Nothing or a type
  ''' that matches no branch gives -1.
  ''' </summary>
  Public Shared Function GetPrinterWidthPixels(ByVal rpdDevice As ReceiptPrinterDevice) As Integer
    If TypeOf rpdDevice Is ReceiptPrinterDeviceOpos Then
      Return GetPrinterWidthPixelsOpos(rpdDevice)
    ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceWindows Then
      Return GetPrinterWidthPixelsWindows(rpdDevice)
    ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceWindowsDefault Then
      Return GetPrinterWidthPixelsWindows(rpdDevice)
    ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceRaw Then
      Return Settings.RawPrintWidthDots
    ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceDirect Then
      Return Settings.DirectPrintWidthDots
    End If

    Return -1
  End Function

  ''' <summary>
  ''' Returns 0 when the device is not found or lacks receipt bitmap support, because intRet keeps
  ''' its default value.
  ''' </summary>
  Private Shared Function GetPrinterWidthPixelsOpos(rpdoDevice As ReceiptPrinterDeviceOpos) As Integer
    Dim intRet As Integer

    Dim ppPrinter As PosPrinter = InternalGetPrinterOpos(rpdoDevice)

    If Not ppPrinter Is Nothing Then
      ppPrinter.Open()
      Try
        ' Claim waits up to 1000 ms for exclusive access and throws if access is not granted; the
        ' Finally still closes the device.
        ppPrinter.Claim(1000)
        ppPrinter.DeviceEnabled = True

        If ppPrinter.CapRecBitmap Then intRet = ppPrinter.RecLineWidth

        ppPrinter.Release()
      Finally
        ' Close also releases a device that is still claimed.
        ppPrinter.Close()
      End Try
    End If

    Return intRet
  End Function

  ''' <summary>
  ''' With manual paper, the configured width is returned unchanged. Otherwise the printable width
  ''' is converted to dots as in GetPrintArea: 280 hundredths at 203 dpi becomes 568 after the
  ''' Integer conversion. A Nothing device uses the default printer.
  ''' </summary>
  Private Shared Function GetPrinterWidthPixelsWindows(ByVal rpdwDevice As ReceiptPrinterDeviceWindows) As Integer
    If Settings.PrinterPaperManual Then
      If ENABLE_HALF_SIZE Then
        Return (Settings.PrinterPaperWidth / 2)
      Else
        Return Settings.PrinterPaperWidth
      End If
    Else
      Using dDoc As New PrintDocument
        If Not rpdwDevice Is Nothing AndAlso Not TypeOf rpdwDevice Is ReceiptPrinterDeviceWindowsDefault Then
          dDoc.PrinterSettings.PrinterName = rpdwDevice.Name
        End If

        Dim prHighest As PrinterResolution = (From pr In dDoc.PrinterSettings.PrinterResolutions
                                                    Select prRes = CType(pr, PrinterResolution)
                                                    Order By prRes.X Descending,
                                             prRes.Y Descending Select prRes).FirstOrDefault
        Dim rfArea As RectangleF = GetPrintableArea(dDoc.DefaultPageSettings)

        If prHighest IsNot Nothing Then
          If ENABLE_HALF_SIZE Then
            Return (rfArea.Width / 100 / 2 * prHighest.X)
          End If
          Return (rfArea.Width / 100 * prHighest.X)
        Else
          If ENABLE_HALF_SIZE Then
            Return (rfArea.Width / 100 / 2 * 72)
          End If
          Return (rfArea.Width / 100 * 72)
        End If
      End Using
    End If
  End Function

#End Region

#Region "Print Bitmap"

  ''' <summary>
  ''' The Using disposes the bitmap that ThresholdBitmap returns. Devices of no matching type
  ''' print nothing.
  ''' </summary>
  Public Shared Sub PrintBitmap(ByVal rpdDevice As ReceiptPrinterDevice, ByVal bBitmap As Bitmap)
    ' Thresholding happens once here, so each device path receives the same converted image.
    Using bThreshold As Bitmap = ThresholdBitmap(bBitmap)
      If TypeOf rpdDevice Is ReceiptPrinterDeviceOpos Then
        PrintBitmapOpos(rpdDevice, bThreshold)
      ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceWindows Then
        PrintBitmapWindows(rpdDevice, bThreshold)
      ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceRaw Then
        PrintBitmapRaw(rpdDevice, bThreshold)
      ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceDirect Then
        PrintBitmapDirect(bThreshold)
      End If
    End Using
  End Sub

  Public Shared Sub PrintBitmapOpos(rpdoDevice As ReceiptPrinterDeviceOpos, bBitmap As Bitmap)
    ' Builds a random numeric BMP file name; the callback only saves the already thresholded
    ' bitmap.
    PrintBitmapFileOpos(rpdoDevice, (Rnd() * 1000000).ToString & ".bmp", Sub(ppPrinter, strFile) bBitmap.Save(strFile, System.Drawing.Imaging.ImageFormat.Bmp))
  End Sub

  ''' <summary>
  ''' The OPOS print sequence of PrintBitmapOpos and PrintOpos: dlgSave writes the bitmap to the
  ''' temp file strFileName, which is printed and deleted. The temp file exists because
  ''' PosPrinter.PrintBitmap takes a file name, not an image. Nothing prints unless CapRecBitmap is
  ''' set.
  ''' </summary>
  Private Shared Sub PrintBitmapFileOpos(rpdoDevice As ReceiptPrinterDeviceOpos, strFileName As String, dlgSave As Action(Of PosPrinter, String))
    Dim ppPrinter As PosPrinter = InternalGetPrinterOpos(rpdoDevice)

    If Not ppPrinter Is Nothing Then
      ppPrinter.Open()
      Try
        ppPrinter.Claim(1000)
        ppPrinter.DeviceEnabled = True

        If ppPrinter.CapRecBitmap Then
          ' Creates the subfolder of the temp path on first use; the variable is then reused to
          ' hold the full file path.
          Dim strTempDirectory As String = Path.Combine(Path.GetTempPath, "Rennovel")

          If Not Directory.Exists(strTempDirectory) Then
            Directory.CreateDirectory(strTempDirectory)
          End If

          strTempDirectory = Path.Combine(strTempDirectory, strFileName)

          Try
            dlgSave(ppPrinter, strTempDirectory)

            ' Prints the bitmap at the full receipt line width, centred.
            ppPrinter.PrintBitmap(PrinterStation.Receipt, strTempDirectory, ppPrinter.RecLineWidth, PosPrinter.PrinterBitmapCenter)

            ' Feeds RecLinesToPaperCut blank lines so the last printed line reaches the cutter
            ' before CutPaper is called with 95 percent.
            If ppPrinter.CapRecPaperCut Then
              For iLine = 0 To (ppPrinter.RecLinesToPaperCut - 1)
                ppPrinter.PrintNormal(PrinterStation.Receipt, vbCrLf)
              Next

              ppPrinter.CutPaper(95)
            End If
          Finally
            ' Deletes the temp file whether or not printing succeeded.
            File.Delete(strTempDirectory)
          End Try
        End If

        ppPrinter.Release()
      Finally
        ' Close also releases a device that is still claimed.
        ppPrinter.Close()
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Wraps the bitmap in a Document and selects the queue's highest resolution before printing;
  ''' Document.OnPrintPage scales the bitmap to the page width.
  ''' </summary>
  Public Shared Sub PrintBitmapWindows(rpdwDevice As ReceiptPrinterDeviceWindows, bBitmap As Bitmap)
    Using pd As New Document(bBitmap)
      If Not TypeOf rpdwDevice Is ReceiptPrinterDeviceWindowsDefault Then
        pd.PrinterSettings.PrinterName = rpdwDevice.Name
      End If

      Dim prHighest As PrinterResolution = (From pr In pd.PrinterSettings.PrinterResolutions
                                                    Select prRes = CType(pr, PrinterResolution)
                                                    Order By prRes.X Descending,
                                             prRes.Y Descending Select prRes).FirstOrDefault

      If prHighest IsNot Nothing Then
        pd.DefaultPageSettings.PrinterResolution = prHighest
      End If

      pd.Print()
    End Using
  End Sub

  ''' <summary>
  ''' The cut amount comes from the raw-print setting RawPrintCutDots.
  ''' </summary>
  Public Shared Sub PrintBitmapRaw(rpdrDevice As ReceiptPrinterDeviceRaw, bBitmap As Bitmap)
    ' Prints the image and then cuts using RawPrintCutDots; the Using disposes RawPrint after the
    ' cut.
    Using rp As New RawPrint(rpdrDevice.Name)
      rp.PrintImage(bBitmap)
      rp.CutPaper(Settings.RawPrintCutDots)
    End Using
  End Sub

  ''' <summary>
  ''' Same as the overload above, except the cut amount is passed in instead of read from Settings.
  ''' </summary>
  Public Shared Sub PrintBitmapRaw(rpdrDevice As ReceiptPrinterDeviceRaw, bBitmap As Bitmap, intCutDots As Integer)
    Using rp As New RawPrint(rpdrDevice.Name)
      rp.PrintImage(bBitmap)
      rp.CutPaper(intCutDots)
    End Using
  End Sub

  ''' <summary>
  ''' Opens the serial connection with settings from Settings, sends the image, then cuts by
  ''' DirectPrintCutDots; the connection object is disposed after the cut.
  ''' </summary>
  Public Shared Sub PrintBitmapDirect(bBitmap As Bitmap)
    Using dp As New DirectPrint(Settings.DirectPrintComPort, Settings.DirectPrintBaudRate, Settings.DirectPrintParity, Settings.DirectPrintDataBits, Settings.DirectPrintStopBits)
      dp.PrintImage(bBitmap)
      dp.CutPaper(Settings.DirectPrintCutDots)
    End Using
  End Sub

  ''' <summary>
  ''' Same as the Settings-based overload, except every serial parameter and the cut amount are
  ''' passed in.
  ''' </summary>
  Public Shared Sub PrintBitmapDirect(bBitmap As Bitmap, strComPort As String, intBaudRate As Integer, pParity As Parity, intDataBits As Integer, sbStopBits As StopBits, intCutDots As Integer)
    Using dp As New DirectPrint(strComPort, intBaudRate, pParity, intDataBits, sbStopBits)
      dp.PrintImage(bBitmap)
      dp.CutPaper(intCutDots)
    End Using
  End Sub

#End Region

#Region "Print Voucher"

  ''' <summary>
  ''' Dispatches by device type, as PrintBitmap does. The default Windows device reaches
  ''' PrintWindows through its base type, and devices of other types print nothing.
  ''' </summary>
  Public Shared Sub PrintVoucher(ByVal rpdDevice As ReceiptPrinterDevice, ByVal strToken As String, ByVal tmeTenderMode As TenderModeEnum, ByVal decTender As Decimal, ByVal decPoints As Decimal)
    If TypeOf rpdDevice Is ReceiptPrinterDeviceOpos Then
      PrintOpos(rpdDevice, strToken, tmeTenderMode, decTender, decPoints)
    ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceWindows Then
      PrintWindows(rpdDevice, strToken, tmeTenderMode, decTender, decPoints)
    ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceRaw Then
      PrintRaw(rpdDevice, strToken, tmeTenderMode, decTender, decPoints)
    ElseIf TypeOf rpdDevice Is ReceiptPrinterDeviceDirect Then
      PrintDirect(strToken, tmeTenderMode, decTender, decPoints)
    End If
  End Sub

  Public Shared Sub PrintOpos(rpdoDevice As ReceiptPrinterDeviceOpos, strToken As String, tmeTenderMode As TenderModeEnum, decTender As Decimal, decPoints As Decimal)
    ' The temp file is named after the token. The bitmap is rendered inside the callback because
    ' its width comes from the opened device.
    PrintBitmapFileOpos(rpdoDevice, strToken & ".bmp",
                        Sub(ppPrinter, strFile)
                          ' Rendered at RecLineWidth, so PrintBitmap needs no scaling.
                          Using bBitmap As Bitmap = ReceiptFormat.RenderReceiptBitmap(ppPrinter.RecLineWidth, strToken, tmeTenderMode, decTender, decPoints, False)
                            bBitmap.Save(strFile, System.Drawing.Imaging.ImageFormat.Bmp)
                          End Using
                        End Sub)
  End Sub

  Private Shared Sub PrintWindows(ByVal rpdwDevice As ReceiptPrinterDeviceWindows, ByVal strToken As String, ByVal tmeTenderMode As TenderModeEnum, ByVal decTenderAmount As Decimal, ByVal decPoints As Decimal)
    ' Unlike PrintBitmapWindows, this keeps the queue's default resolution; the voucher is
    ' rendered when the page prints.
    Dim pdDoc As PrintDocument = New Document(strToken, tmeTenderMode, decTenderAmount, decPoints)

    If Not TypeOf rpdwDevice Is ReceiptPrinterDeviceWindowsDefault Then
      pdDoc.PrinterSettings.PrinterName = rpdwDevice.Name
    End If

    pdDoc.Print()
    pdDoc.Dispose()
  End Sub

  Private Shared Sub PrintRaw(ByVal rpdrDevice As ReceiptPrinterDeviceRaw, ByVal strToken As String, ByVal tmeTenderMode As TenderModeEnum, ByVal decTender As Decimal, ByVal decPoints As Decimal)
    Using rp As New RawPrint(rpdrDevice.Name)
      ' Renders at RawPrintWidthDots, the width GetPrinterWidthPixels reports for Raw devices. The
      ' bitmap is disposed before the cut.
      Using bBitmap As Bitmap = ReceiptFormat.RenderReceiptBitmap(Settings.RawPrintWidthDots, strToken, tmeTenderMode, decTender, decPoints, False)
        rp.PrintImage(bBitmap)
      End Using

      rp.CutPaper(Settings.RawPrintCutDots)
    End Using
  End Sub

  Private Shared Sub PrintDirect(ByVal strToken As String, ByVal tmeTenderMode As TenderModeEnum, ByVal decTender As Decimal, ByVal decPoints As Decimal)
    Using dp As New DirectPrint(Settings.DirectPrintComPort, Settings.DirectPrintBaudRate, Settings.DirectPrintParity, Settings.DirectPrintDataBits, Settings.DirectPrintStopBits)
      ' Renders at DirectPrintWidthDots, the width GetPrinterWidthPixels reports for the Direct
      ' device. The bitmap is disposed before the cut.
      Using bBitmap As Bitmap = ReceiptFormat.RenderReceiptBitmap(Settings.DirectPrintWidthDots, strToken, tmeTenderMode, decTender, decPoints, False)
        dp.PrintImage(bBitmap)
      End Using

      dp.CutPaper(Settings.DirectPrintCutDots)
    End Using
  End Sub

  ''' <summary>
  ''' Takes the width and cut amount as arguments instead of reading them from Settings.
  ''' </summary>
  Public Shared Sub PrintRaw(ByVal rpdrDevice As ReceiptPrinterDeviceRaw, ByVal strToken As String, ByVal tmeTenderMode As TenderModeEnum, ByVal decTender As Decimal, ByVal decPoints As Decimal, intWidthDots As Integer, intCutDots As Integer)
    Using rp As New RawPrint(rpdrDevice.Name)
      Using bBitmap As Bitmap = ReceiptFormat.RenderReceiptBitmap(intWidthDots, strToken, tmeTenderMode, decTender, decPoints, False)
        rp.PrintImage(bBitmap)
      End Using

      rp.CutPaper(intCutDots)
    End Using
  End Sub

  ''' <summary>
  ''' Takes every serial parameter, the width and the cut amount as arguments, so Settings is not
  ''' read.
  ''' </summary>
  Public Shared Sub PrintDirect(ByVal strToken As String, ByVal tmeTenderMode As TenderModeEnum, ByVal decTender As Decimal, ByVal decPoints As Decimal, ByVal strComPort As String, ByVal intBaudRate As Integer, ByVal pParity As Parity, ByVal intDataBits As Integer, ByVal sbStopBits As StopBits, intWidthDots As Integer, intCutDots As Integer)
    Using dp As New DirectPrint(strComPort, intBaudRate, pParity, intDataBits, sbStopBits)
      Using bBitmap As Bitmap = ReceiptFormat.RenderReceiptBitmap(intWidthDots, strToken, tmeTenderMode, decTender, decPoints, False)
        dp.PrintImage(bBitmap)
      End Using

      dp.CutPaper(intCutDots)
    End Using
  End Sub

#End Region

#End Region

#End Region

End Class
