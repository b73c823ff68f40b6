' Adds attachments to a MailMessage supplied at construction and returns a string for each call to
' place into generated HTML. It returns an img tag referencing an inline attachment by Content-ID,
' or an empty string when the call only changes the message. QR codes are drawn with ZXing and
' saved as PNG into memory streams, while other files come from TemplateFiles.Load. The message
' must remain in use until it is sent, since attachments read their streams then.
Imports ZXing
Imports ZXing.QrCode
Imports System.IO
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Text
Imports System.Web

Public Class clsXsltExtensions

    ''' <summary>
    ''' The only message every method edits, fixed by the constructor.
    ''' </summary>
    Private m_mmMessage As MailMessage
    ''' <summary>
    ''' Keeps a reference to every memory stream this class creates for QR and text attachments.
    ''' </summary>
    Private m_lstAttachmentStreams As List(Of Stream)

    ' Initialize variables
    Public Sub New(mmMessage As MailMessage)
        m_lstAttachmentStreams = New List(Of Stream)
        m_mmMessage = mmMessage
    End Sub

    Public Function EmbedQrCode(strCode As String) As String
        ' A new GUID per call gives each inline image a distinct Content-ID, so several QR codes
        ' in one message don't collide.
        Dim strContentId As String = Guid.NewGuid().ToString()
        Dim attData As Attachment = New Attachment(CreateQrBitmapStream(EMAIL_QR_CODE_WIDTH, EMAIL_QR_CODE_HEIGHT, strCode), New ContentType("image/png"))

        attData.ContentId = strContentId
        ' The inline disposition plus the Content-ID lets the returned cid: reference display this
        ' image in the body.
        attData.ContentDisposition.Inline = True
        attData.ContentDisposition.DispositionType = "inline"

        m_mmMessage.Attachments.Add(attData)

        ' The style sizes are those of the bitmap created above.
        Return String.Format("<img style=""width: {0}px; height: {1}px;"" alt=""Voucher QR Code"" title=""Your voucher code"" src=""cid:{2}"" />", EMAIL_QR_CODE_WIDTH, EMAIL_QR_CODE_HEIGHT, strContentId)
    End Function

    Public Function AttachQrCode(strCode As String) As String
        Dim attData As Attachment

        ' Same PNG as EmbedQrCode but with no Content-ID, so nothing in the body refers to it.
        attData = New Attachment(CreateQrBitmapStream(EMAIL_QR_CODE_WIDTH, EMAIL_QR_CODE_HEIGHT, strCode), New ContentType("image/png"))

        m_mmMessage.Attachments.Add(attData)

        Return String.Empty
    End Function

    Public Function AttachLap(strCode As String) As String
        ' The attachment content is just the ASCII bytes of strCode, under a fixed file name.
        Dim attData As Attachment = New Attachment(CreateLapStream(strCode), New ContentType("application/octet-stream"))
        attData.ContentDisposition.FileName = "Rennovel voucher.la"

        m_mmMessage.Attachments.Add(attData)

        Return String.Empty
    End Function

    Public Function FormatCurrency(decValue As Decimal) As String
        ' "C2" formats with the current culture's currency symbol and two decimals; for example,
        ' 12.5 gives "$12.50" under en-US.
        Return decValue.ToString("C2")
    End Function

    Public Function SetSubject(strSubject As String) As String
        ' Each call overwrites the subject, and the empty return adds no text to the output.
        m_mmMessage.Subject = strSubject

        Return String.Empty
    End Function

    Public Function AttachFile(strFile As String, strAttachmentName As String) As String
        ' The file's own name is not used; strAttachmentName is what the recipient sees.
        Dim attData As Attachment = New Attachment(TemplateFiles.Load(strFile), New ContentType("application/octet-stream"))
        attData.ContentDisposition.FileName = strAttachmentName

        m_mmMessage.Attachments.Add(attData)

        Return String.Empty
    End Function

    Public Function InlineImage(strFile As String) As String
        Return InlineImageInternal(strFile, Nothing, Nothing)
    End Function

    Public Function InlineImage(strFile As String, strAlt As String) As String
        Return InlineImageInternal(strFile, strAlt, Nothing)
    End Function

    Public Function InlineImage(strFile As String, strAlt As String, strTitle As String) As String
        Return InlineImageInternal(strFile, strAlt, strTitle)
    End Function

    ''' <summary>
    ''' Loads the file twice: once to measure the image, and again for the attachment content.
    ''' </summary>
    Public Function InlineImageInternal(strFile As String, strAlt As String, strTitle As String) As String
        Dim intWidth As Integer = -1
        Dim intHeight As Integer = -1

        ' Try to load image from file to get image dimensions for better rendering of mail
        Try
            ' Any failure here leaves the width and height at -1, and the style is then omitted.
            ' The second load further down is outside this Try.
            Using ms As MemoryStream = TemplateFiles.Load(strFile)
                Using bm As Bitmap = CType(Bitmap.FromStream(ms), Bitmap)
                    intWidth = bm.Width
                    intHeight = bm.Height
                End Using
            End Using
        Catch

        End Try

        ' Determine the content type based on the attachment file name extension
        Dim strContentTypeMediaType As String
        ' Extension keeps the leading dot, so "logo.png" gives ".png". Unlisted or missing
        ' extensions fall back to application/octet-stream.
        Dim strExtension As String = New FileInfo(strFile).Extension

        Select Case strExtension
            Case ".bmp"
                strContentTypeMediaType = "image/bmp"
            Case ".jpg", ".jpeg"
                strContentTypeMediaType = "image/jpeg"
            Case ".tiff"
                strContentTypeMediaType = "image/tiff"
            Case ".png"
                strContentTypeMediaType = "image/png"
            Case ".gif"
                strContentTypeMediaType = "image/gif"
            Case Else
                strContentTypeMediaType = "application/octet-stream"
        End Select

        Dim strContentId As String = Guid.NewGuid().ToString()
        Dim attData As Attachment

        attData = New Attachment(TemplateFiles.Load(strFile), New ContentType(strContentTypeMediaType))
        attData.ContentId = strContentId
        attData.ContentDisposition.Inline = True
        attData.ContentDisposition.DispositionType = "inline"

        m_mmMessage.Attachments.Add(attData)

        ' Return HTML code for displaying the image
        Dim strResult As String = String.Format("<img src=""cid:{0}""", strContentId)

        ' A 120×40 image yields "width: 120px; height: 40px;", while a failed measurement (-1)
        ' yields no style.
        If intWidth > 0 AndAlso intHeight > 0 Then
            strResult &= String.Format(" style=""width: {0}px; height: {1}px;""", intWidth, intHeight)
        End If

        ' Nothing omits the attribute, but an empty string still writes alt="". The value is
        ' attribute-encoded before it is inserted.
        If Not strAlt Is Nothing Then
            strResult &= " alt=""" & HttpUtility.HtmlAttributeEncode(strAlt) & """"
        End If

        If Not strTitle Is Nothing Then
            strResult &= " title=""" & HttpUtility.HtmlAttributeEncode(strTitle) & """"
        End If

        strResult += " />"

        Return strResult
    End Function

    ' Create a QR code bitmap and write it to a MemoryStream
    Private Function CreateQrBitmapStream(intWidth As Integer, intHeight As Integer, strToken As String) As MemoryStream
        Dim bmImage As Bitmap
        Dim bcCodeWriter As BarcodeWriter
        Dim qrOptions As QrCodeEncodingOptions

        qrOptions = New QrCodeEncodingOptions()
        ' ZXing writes the token as UTF-8 bytes without an ECI marker in the symbol.
        qrOptions.DisableECI = True
        qrOptions.CharacterSet = "UTF-8"

        ' Initialize the QR code writer
        bcCodeWriter = New BarcodeWriter()
        bcCodeWriter.Format = BarcodeFormat.QR_CODE
        bcCodeWriter.Options = qrOptions
        ' The writer holds this same options object, so setting the sizes after assigning it still
        ' takes effect.
        qrOptions.Width = intWidth
        qrOptions.Height = intHeight

        ' Create the bitmap
        bmImage = bcCodeWriter.Write(strToken)

        ' Write the bitmap to the stream

        Dim ms As MemoryStream = New MemoryStream()
        bmImage.Save(ms, Imaging.ImageFormat.Png)
        ' The PNG bytes already live in ms, so the bitmap can be released here.
        bmImage.Dispose()
        ' Rewinding lets the Attachment read from the start; left at the end, the attachment would
        ' be empty.
        ms.Position = 0

        m_lstAttachmentStreams.Add(ms)

        Return ms
    End Function

    Private Function CreateLapStream(strCode As String) As MemoryStream
        Dim ms As MemoryStream = New MemoryStream()
        Dim bText As Byte()

        bText = Encoding.ASCII.GetBytes(strCode)

        ms.Write(bText, 0, bText.Length)

        ' Rewound for the same reason as the QR stream, since the write left the position at the
        ' end.
        ms.Position = 0

        m_lstAttachmentStreams.Add(ms)

        Return ms
    End Function

End Class
