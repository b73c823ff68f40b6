''' <summary>
''' Shows the text in QrCodeData as a QR code that fills the control. The constructor sets up a
''' ZXing writer for UTF-8 QR output with ECI disabled, and CreateBitmap resizes those shared
''' options to the client area on each render. Setting the text, or resizing to a new client size,
''' disposes the old back-buffer bitmap and builds a new one through CreateBitmap. With no text or
''' no writer, it makes a blank white bitmap, or returns Nothing while the area is empty. OnPaint
''' only copies the bitmap, with background painting suppressed, and clears to white when none
''' exists. Disposed releases the bitmap.
''' </summary>
Public Class QrCodeDisplay
    Private m_strQrCodeData As String = String.Empty
    Private m_bBackBuffer As Bitmap
    Private m_bwBarcode As ZXing.BarcodeWriter
    Private m_qceoOptions As ZXing.QrCode.QrCodeEncodingOptions
    Public Property QrCodeData() As String
        Get
            Return m_strQrCodeData
        End Get
        Set(ByVal value As String)
            m_strQrCodeData = value
            If m_bBackBuffer IsNot Nothing Then
                m_bBackBuffer.Dispose()
            End If

            m_bBackBuffer = CreateBitmap()
            Me.Invalidate()
        End Set
    End Property

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Try
            m_qceoOptions = New ZXing.QrCode.QrCodeEncodingOptions
            m_qceoOptions.DisableECI = True
            m_qceoOptions.CharacterSet = "UTF-8"
            m_bwBarcode = New ZXing.BarcodeWriter()
            m_bwBarcode.Format = ZXing.BarcodeFormat.QR_CODE
            m_bwBarcode.Options = m_qceoOptions
        Catch ex As Exception
            Stop
        End Try
        m_bBackBuffer = CreateBitmap()
    End Sub

#Region "Runtime"

    Private Sub QrCodeDisplay_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If m_bBackBuffer Is Nothing Then
            m_bBackBuffer = CreateBitmap()
            Me.Invalidate()
        ElseIf Me.ClientSize.Width <> m_bBackBuffer.Width OrElse Me.ClientSize.Height <> m_bBackBuffer.Height Then
            m_bBackBuffer.Dispose()
            m_bBackBuffer = CreateBitmap()
            Me.Invalidate()
        End If
    End Sub

    Private Sub QrCodeDisplay_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If m_bBackBuffer IsNot Nothing Then
            m_bBackBuffer.Dispose()
            m_bBackBuffer = Nothing
        End If
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If m_bBackBuffer IsNot Nothing Then
            e.Graphics.DrawImageUnscaled(m_bBackBuffer, 0, 0)
        Else
            e.Graphics.Clear(Color.White)
        End If
    End Sub

    ''' <summary>
    ''' When there is no text or no writer, this returns a plain white bitmap of client size, or
    ''' Nothing while the client area is empty, which OnPaint clears to white.
    ''' </summary>
    Private Function CreateBitmap() As Bitmap
        If m_bwBarcode IsNot Nothing AndAlso m_strQrCodeData IsNot Nothing AndAlso m_strQrCodeData.Length > 0 Then
            m_qceoOptions.Width = ClientSize.Width
            m_qceoOptions.Height = ClientSize.Height
            Return m_bwBarcode.Write(m_strQrCodeData)
        ElseIf ClientSize.Width = 0 OrElse ClientSize.Height = 0 Then
            Return Nothing
        Else
            Dim bBackBuffer As New Bitmap(ClientSize.Width, ClientSize.Height, Imaging.PixelFormat.Format24bppRgb)
            Using g As Graphics = Graphics.FromImage(bBackBuffer)
                g.Clear(Color.White)
            End Using
            Return bBackBuffer
        End If
    End Function

#End Region

End Class
