Imports System.Runtime.InteropServices
Imports System
Imports System.IO.Ports

Public Class RawPrint
    Implements IDisposable
    '=========================================================================
    ' General printer class.  Supports opening of a printer which
    ' accepts raw-print data.
    '=========================================================================
    ' Constant for bitmap binary threshold, must be float.
    Private Const BITMAP_BINARY_THRESHOLD As Single = 192
    ' This flag keeps track of whether Dispose() method has been called.
    Dim m_blnDisposed As Boolean

    '-------------------------------------------------------------------------

    Private Declare Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterA" (<MarshalAs(UnmanagedType.LPStr)> ByVal pPrinterName As String, ByRef phPrinter As IntPtr, ByVal pDefault As IntPtr) As Boolean
    Private Declare Unicode Function ClosePrinter Lib "winspool.Drv" (ByVal hPrinter As IntPtr) As Boolean
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure DOC_INFO
        <MarshalAs(UnmanagedType.LPStr)> Public pDocName As String
        <MarshalAs(UnmanagedType.LPStr)> Public pOutputFile As String
        <MarshalAs(UnmanagedType.LPStr)> Public pDataType As String
    End Structure
    Private Declare Function StartDocPrinter Lib "winspool.Drv" Alias "StartDocPrinterA" (ByVal hPrinter As IntPtr, ByVal level As Integer, <[In]()> ByRef pDI As DOC_INFO) As Boolean
    Private Declare Function EndDocPrinter Lib "winspool.Drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Function StartPagePrinter Lib "winspool.Drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Function EndPagePrinter Lib "winspool.Drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Function WritePrinter Lib "winspool.Drv" (ByVal hPrinter As IntPtr, ByVal pBytes As IntPtr, ByVal dwCount As Integer, ByRef dwWritten As Integer) As Boolean


    '=========================================================================
    ' OPOS bitmap class.  This class is used to abstract low-level information
    ' about a bitmap, including the bitmap itself.
    Friend Class OposBitmap
        Public Width As Integer
        Public Height As Integer
        Public WidthBytes As Integer
        Public Bitmap As Byte()
    End Class

    '-------------------------------------------------------------------------
    ' Member variables
    Dim m_ipHPrinter As IntPtr

    Public Sub New(ByVal strPrinterName As String)
        Dim di As New DOC_INFO
        Dim errorCode As Integer
        di.pDocName = "RennoVel Voucher"
        di.pOutputFile = Nothing
        di.pDataType = "RAW" ' Make sure to use "RAW" if you use "TEXT" the driver will mess with what you send it to print
        If OpenPrinter(strPrinterName, m_ipHPrinter, IntPtr.Zero) Then
            ' Level 1 means DOC_INFO is read with the DOC_INFO_1 layout: document name, output
            ' file, data type.
            If StartDocPrinter(m_ipHPrinter, 1, di) Then
                If Not StartPagePrinter(m_ipHPrinter) Then
                    ' The error code is read before EndDocPrinter and ClosePrinter because
                    ' those calls can replace the last error.
                    errorCode = Marshal.GetHRForLastWin32Error()
                    ' The document was started, so it must be ended before the handle is
                    ' closed.
                    EndDocPrinter(m_ipHPrinter)
                    ClosePrinter(m_ipHPrinter)
                    Marshal.ThrowExceptionForHR(errorCode)
                End If
            Else
                errorCode = Marshal.GetHRForLastWin32Error()
                ' StartDocPrinter failed, so only the printer handle is open and needs
                ' closing.
                ClosePrinter(m_ipHPrinter)
                Marshal.ThrowExceptionForHR(errorCode)
            End If
        Else
            errorCode = Marshal.GetHRForLastWin32Error()
            Marshal.ThrowExceptionForHR(errorCode)
        End If
    End Sub


    ''' <summary>
    ''' This is called only from Dispose(True). It ends the page and the document the constructor
    ''' started and releases the handle.
    ''' </summary>
    Private Sub Close()
        EndPagePrinter(m_ipHPrinter)
        EndDocPrinter(m_ipHPrinter)
        ClosePrinter(m_ipHPrinter)
    End Sub

    Private Sub WriteBytes(ByVal abytData As Byte())
        ' Allocate memory
        Dim ip As IntPtr = Marshal.AllocCoTaskMem(abytData.Length)
        If ip = IntPtr.Zero Then Marshal.ThrowExceptionForHR(Marshal.GetHRForLastWin32Error())
        ' Copy the array of data into unmanaged space
        Marshal.Copy(abytData, 0, ip, abytData.Length)
        Dim bSuccess As Boolean
        Dim dwWritten As Integer
        ' Memory is freed before the result is checked, so a failed write does not leak the
        ' buffer.
        bSuccess = WritePrinter(m_ipHPrinter, ip, abytData.Length, dwWritten)
        ' Free memory
        Marshal.FreeCoTaskMem(ip)
        If Not bSuccess Then Marshal.ThrowExceptionForHR(Marshal.GetHRForLastWin32Error())
    End Sub

    '=========================================================================
    ' Prints an image using the GS v 0 command. 
    ' 
    ' Param:
    ' bBitmap    a bitmap structure
    Public Sub PrintImage(ByVal bBitmap As Bitmap)

        Dim obData As OposBitmap = GetBitmapData(bBitmap)

        ' This is the GS v 0 header: 29 118 48 then mode 0, followed by the width in bytes and
        ' the height in dots, each as a little-endian 16-bit pair. For example, 49 bytes by
        ' 300 dots sends 49 0 44 1. The raster must follow immediately with exactly WidthBytes
        ' * Height bytes.
        WriteBytes(New Byte() {29, 118, &H30, &H0, _
                               obData.WidthBytes And &HFF, _
                               obData.WidthBytes >> 8, _
                               obData.Height And &HFF, _
                               obData.Height >> 8})

        WriteBytes(obData.Bitmap)
    End Sub
    Public Sub CutPaper(intFeedDots As Integer)
        ' GS V 65 n feeds n units and then cuts. CByte throws OverflowException for values
        ' outside 0 to 255.
        WriteBytes(New Byte() {29, 86, &H41, CByte(intFeedDots)})
    End Sub

    '-------------------------------------------------------------------------
    ' GetBitmapData method is used to convert the bitmap to a formatted array. DirectPrint uses it too.
    Friend Shared Function GetBitmapData(ByVal bBitmap As Bitmap) As OposBitmap
        Dim obData As New OposBitmap
        obData.Width = bBitmap.Width
        obData.Height = bBitmap.Height
        ' This rounds up to whole bytes per row. For example, width 385 gives (385 + 7) / 8 =
        ' 49 bytes, and the last byte uses only its top bit.
        obData.WidthBytes = Int((bBitmap.Width + 7.0F) / 8.0F)
        ' ReDim zero-fills the buffer, so only dark pixels need a bit set and light ones are
        ' left at 0.
        ReDim obData.Bitmap(obData.WidthBytes * obData.Height - 1)

        ' Get the byte array from the image
        Dim bmData As System.Drawing.Imaging.BitmapData
        Dim arByteData() As Byte

        ' Locking as 24bpp gives three bytes per pixel in blue, green, red order whatever the
        ' source format is. Rows are padded to a multiple of four bytes, so each row must
        ' start at y * Stride and not y * Width * 3. For example, width 385 gives 1155 bytes
        ' of pixels but a stride of 1156.
        bmData = bBitmap.LockBits(New Rectangle(0, 0, bBitmap.Width, bBitmap.Height), System.Drawing.Imaging.ImageLockMode.[ReadOnly], System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        ReDim arByteData(bmData.Height * bmData.Stride - 1)

        ' Copy the data
        Marshal.Copy(bmData.Scan0, arByteData, 0, arByteData.Length)

        ' Loop through the array writing each print bit
        Dim x, y As Integer
        Dim intDataIndex As Integer = 0
        ' Pixels are packed most significant bit first, eight per byte, left to right.
        Dim intBitMask As Integer = 128
        Dim intPixelIndex As Integer
        Dim sngChannelSum As Single

        For y = 0 To bBitmap.Height - 1
            intPixelIndex = y * bmData.Stride
            For x = 0 To bBitmap.Width - 1
                ' CSng on the first operand makes the sum Single. Byte + Byte stays Byte in VB
                ' and would overflow past 255, while three channels can reach 765.
                sngChannelSum = CSng(arByteData(intPixelIndex)) + arByteData(intPixelIndex + 1) + arByteData(intPixelIndex + 2)
                ' The average of the three channels is compared with the threshold. For
                ' example, (200 + 150 + 100) / 3 = 150 is below 192 and prints as a dark dot.
                If (sngChannelSum / 3 < BITMAP_BINARY_THRESHOLD) Then
                    ' Evaluates to dark so turn the bit on
                    ' If they are > BITMAP_BINARY_THRESHOLD then don't print (no print = white) 
                    obData.Bitmap(intDataIndex) = obData.Bitmap(intDataIndex) Or intBitMask
                End If

                intPixelIndex = intPixelIndex + 3

                intBitMask = intBitMask >> 1
                If (intBitMask = 0) Then 'We have read the buffer completely. So get the next.
                    intBitMask = 128
                    intDataIndex = intDataIndex + 1
                End If
            Next x

            ' We have reached the end of the row, move to the next byte.
            If (intBitMask < 128) Then
                intBitMask = 128
                intDataIndex = intDataIndex + 1
            End If
        Next y

        bBitmap.UnlockBits(bmData)

        Return obData
    End Function

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The flag is set even on the first call, so any later Dispose call does nothing.
        If Not Me.m_blnDisposed Then
            If disposing Then
                Close()
            End If
        End If

        Me.m_blnDisposed = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub
#End Region

End Class

Public Class DirectPrint
    Implements IDisposable
    '=========================================================================
    ' Class writes print data to a specified COMx port.
    '=========================================================================
    '-------------------------------------------------------------------------
    ' Member variables
    ' ----------------
    ' This flag keeps track of whether Dispose() method has been called.
    Dim m_blnDisposed As Boolean
    ' The serial port we are working with
    Dim m_spPort As SerialPort

    '-------------------------------------------------------------------------
    ' Constructors
    ' ------------
    Public Sub New(ByVal strComPort As String, ByVal intBaud As Integer, ByVal pParity As Parity, ByVal intDataBits As Integer, ByVal sbStopBits As StopBits)
        m_spPort = New SerialPort(strComPort, intBaud, pParity, intDataBits, sbStopBits)
        ' If Open throws, the constructor fails and no instance exists to dispose.
        m_spPort.Open()
        ' ESC @ resets the printer before any image is sent, so modes left by earlier jobs do
        ' not change the output.
        InitPrinter()
    End Sub

    '-------------------------------------------------------------------------
    ' Prints an image using the GS v 0 command. 
    ' 
    ' Param:
    ' bBitmap    a bitmap structure
    Public Sub PrintImage(ByVal bBitmap As Bitmap)
        Dim obData As RawPrint.OposBitmap = RawPrint.GetBitmapData(bBitmap)
        ' This is the same GS v 0 header as the raw printer uses: width in bytes, height in
        ' dots, little-endian. The raster bytes must follow directly.
        Dim abyCmd As Byte() = New Byte() {29, 118, &H30, &H0, _
                                           obData.WidthBytes And &HFF, _
                                           obData.WidthBytes >> 8, _
                                           obData.Height And &HFF, _
                                           obData.Height >> 8}
        m_spPort.Write(abyCmd, 0, abyCmd.Length)
        m_spPort.Write(obData.Bitmap, 0, obData.Bitmap.Length)
    End Sub
    Public Sub CutPaper(intFeedDots As Integer)
        ' CByte throws OverflowException for a feed outside 0 to 255.
        Dim abyCmd As Byte() = New Byte() {29, 86, &H41, CByte(intFeedDots)}
        m_spPort.Write(abyCmd, 0, abyCmd.Length)
    End Sub

    '-------------------------------------------------------------------------
    ' Initializes the printer (ESC @)
    Private Sub InitPrinter()
        ' ESC @ is 27 64. It clears the print buffer and restores the printer's default
        ' settings.
        Dim abyCmd As Byte() = New Byte() {27, &H40}
        m_spPort.Write(abyCmd, 0, abyCmd.Length)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.m_blnDisposed Then
            If disposing Then
                ' Close is called only on an open port. The object is then disposed and set to
                ' Nothing, so a repeated call skips both steps.
                If m_spPort IsNot Nothing AndAlso m_spPort.IsOpen Then
                    m_spPort.Close()
                End If
                If m_spPort IsNot Nothing Then
                    m_spPort.Dispose()
                    m_spPort = Nothing
                End If
            End If
        End If

        Me.m_blnDisposed = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub
#End Region

End Class
