' Renders a loyalty receipt as a bitmap by walking an XML template, picked by tender mode, and
' drawing its text, image, QR code and box elements from top to bottom. RenderReceiptBitmap runs
' the same layout twice: first on a small scratch bitmap to learn the total height, then on a
' white bitmap of exactly that height. ProcessReceipt and ProcessLayoutElement pass a running Y
' offset through every element, and each drawing helper returns the height it used so the next
' element starts below it. A box recurses into its children with a narrowed rectangle. Small style
' classes read each element's attributes over fixed defaults, and ProcessTextElement substitutes
' the tender amount and points into the text.
Imports System.Text
Imports System.IO

Imports ZXing
Imports ZXing.Common
Imports ZXing.QrCode


Public Class ReceiptFormat

  ''' <summary>
  ''' The caller owns the returned bitmap. The height comes from a measuring pass, because the
  ''' layout's height is only known after every element has been measured.
  ''' </summary>
  Public Shared Function RenderReceiptBitmap(ByVal intWidth As Integer, _
                                            ByVal strToken As String, _
                                            ByVal tmeTenderMode As TenderModeEnum, _
                                            ByVal decTenderAmount As Decimal, _
                                            ByVal decPointsEarned As Decimal, _
                                            ByVal blnSideLines As Boolean) As System.Drawing.Bitmap

    Dim intHeight As Integer

    ' Measuring pass on a 10-pixel-tall scratch bitmap. Anything drawn below row 10 is clipped,
    ' but DrawText and DrawImage still return full heights, so the returned value is the whole
    ' receipt height.
    Using bmpTest As New System.Drawing.Bitmap(intWidth, 10, Drawing.Imaging.PixelFormat.Format24bppRgb)
      Using gTestCanvas As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmpTest)
        intHeight = RenderReceipt(gTestCanvas, New System.Drawing.Rectangle(0, 0, intWidth, 10), strToken, tmeTenderMode, decTenderAmount, decPointsEarned, blnSideLines)
      End Using
    End Using

    ' Second pass with the exact height. It returns the same height because it uses the same
    ' width, template and values.
    Dim bmpReceipt As New System.Drawing.Bitmap(intWidth, intHeight, Drawing.Imaging.PixelFormat.Format24bppRgb)
    Using gReceiptCanvas As Drawing.Graphics = Drawing.Graphics.FromImage(bmpReceipt)
      ' Without this, areas that no element draws on would keep the new bitmap's initial colour
      ' instead of white.
      gReceiptCanvas.Clear(Drawing.Color.White)
      intHeight = RenderReceipt(gReceiptCanvas, New System.Drawing.Rectangle(0, 0, intWidth, intHeight), strToken, tmeTenderMode, decTenderAmount, decPointsEarned, blnSideLines)
      gReceiptCanvas.Flush()
    End Using

    Return bmpReceipt

  End Function

  ''' <summary>
  ''' Returns the height used, in pixels from rRect.Top. A tender mode other than EarnPoints or
  ''' SpendPoints leaves xdReceipt as Nothing, so nothing is drawn and 0 is returned.
  ''' </summary>
  Public Shared Function RenderReceipt(ByVal gCanvas As System.Drawing.Graphics, _
                                       ByVal rRect As System.Drawing.Rectangle, _
                                       ByVal strToken As String, _
                                       ByVal tmeTenderMode As TenderModeEnum, _
                                       ByVal decTender As Decimal, _
                                       ByVal decPoints As Decimal, _
                                       ByVal blnSideLines As Boolean) As Integer

    Dim xdReceipt As System.Xml.Linq.XDocument = Nothing
    Select Case tmeTenderMode
      Case TenderModeEnum.EarnPoints
        Using msTemplate As IO.MemoryStream = TemplateFiles.Load("ReceiptEarnPoints.xml")
          xdReceipt = System.Xml.Linq.XDocument.Load(msTemplate)
        End Using
      Case TenderModeEnum.SpendPoints
        Using msTemplate As IO.MemoryStream = TemplateFiles.Load("ReceiptSpendPoints.xml")
          xdReceipt = System.Xml.Linq.XDocument.Load(msTemplate)
        End Using
    End Select

    Dim intHeight As Integer

    If Not (xdReceipt Is Nothing) Then

      intHeight = ProcessReceipt(xdReceipt, gCanvas, rRect, strToken, decTender, decPoints)

      ' The side lines run only as tall as the content, not the full rRect.Height. The right line
      ' sits at Width - 1 so it stays inside the rectangle. They are drawn after the content, so
      ' they lie over it.
      If blnSideLines Then
        Using penLine As New System.Drawing.Pen(Color.Black)
          gCanvas.DrawLine(penLine, rRect.X, rRect.Top, rRect.X, intHeight + rRect.Top)
          gCanvas.DrawLine(penLine, rRect.X + rRect.Width - 1, rRect.Top, rRect.X + rRect.Width - 1, intHeight + rRect.Top)
        End Using
      End If

    End If

    Return intHeight

  End Function

  ''' <summary>
  ''' Root children are laid out in document order, each starting where the previous one ended. The
  ''' final Y is the total height.
  ''' </summary>
  Private Shared Function ProcessReceipt(ByVal xdReceipt As System.Xml.Linq.XDocument, _
                                         ByVal gCanvas As System.Drawing.Graphics, _
                                         ByVal rRect As System.Drawing.Rectangle, _
                                         ByVal strToken As String, _
                                         ByVal decTender As Decimal, _
                                         ByVal decPoints As Decimal) As Integer

    Dim intYPos As Integer = 0

    ' Font sizes scale with width from a base of 16 at 512 pixels. For example, a width of 384
    ' gives 384 / 512 * 16 = 12, and a text element with size 1.5 then uses 18.
    Dim sngScaledFontSize As Single = CSng(rRect.Width / 512 * 16)

    For Each xeEntry In xdReceipt.Root.Elements()
      intYPos = ProcessLayoutElement(xeEntry, gCanvas, rRect, strToken, decTender, decPoints, sngScaledFontSize, intYPos)
    Next

    Return intYPos

  End Function

  ''' <summary>
  ''' Draws one element at intYPos and returns the Y just below it. Element names match
  ''' case-insensitively. Any other name draws nothing and returns intYPos unchanged.
  ''' </summary>
  Private Shared Function ProcessLayoutElement(ByVal xeEntry As System.Xml.Linq.XElement, _
                                               ByVal gCanvas As System.Drawing.Graphics, _
                                               ByVal rRect As System.Drawing.Rectangle, _
                                               ByVal strToken As String, _
                                               ByVal decTender As Decimal, _
                                               ByVal decPoints As Decimal, _
                                               ByVal sngFontSizeBase As Single, _
                                               ByVal intYPos As Integer) As Integer

    Select Case xeEntry.Name.LocalName.ToLower
      Case "text"
        Dim tsStyle As New ElementStyleText(xeEntry)
        Dim strText As String = ProcessTextElement(xeEntry, strToken, decTender, decPoints)
        ' The style's Size is a multiplier of the scaled base, not an absolute point size.
        Using fFont As New Drawing.Font(tsStyle.Family, sngFontSizeBase * tsStyle.Size, tsStyle.Style)
          intYPos += DrawText(gCanvas, strText, fFont, tsStyle.Align, intYPos, rRect)
        End Using

      Case "img"
        Dim pesStyle As New ElementStyleImage(xeEntry)
        Using msTemplate As IO.MemoryStream = TemplateFiles.Load(pesStyle.Source)
          Using imgTemplate As System.Drawing.Bitmap = System.Drawing.Image.FromStream(msTemplate)
            ' The X offset is relative to rRect.Left, which DrawImage adds. For example, at width
            ' 400 and image width 0.5, the image is drawn 200 wide at X 0 (left), 100 (center) or
            ' 200 (right).
            Select Case pesStyle.Align
              Case StringAlignment.Near
                intYPos += DrawImage(gCanvas, imgTemplate, 0, intYPos, CInt(rRect.Width * pesStyle.Width), rRect)
              Case StringAlignment.Center
                intYPos += DrawImage(gCanvas, imgTemplate, CInt((rRect.Width - rRect.Width * pesStyle.Width) / 2), intYPos, CInt(rRect.Width * pesStyle.Width), rRect)
              Case StringAlignment.Far
                intYPos += DrawImage(gCanvas, imgTemplate, CInt(rRect.Width - rRect.Width * pesStyle.Width), intYPos, CInt(rRect.Width * pesStyle.Width), rRect)
            End Select
          End Using
        End Using

      Case "qrcode"
        Dim qrcStyle As New ElementStyleQRCode(xeEntry)
        ' The QR code is rendered at the same pixel width it is drawn at, and it encodes the
        ' token, not any text from the template.
        Using bmpCode As Bitmap = GenerateQrBitmap(strToken, CInt(rRect.Width * qrcStyle.Width))
          Select Case qrcStyle.Align
            Case StringAlignment.Near
              intYPos += DrawImage(gCanvas, bmpCode, 0, intYPos, CInt(rRect.Width * qrcStyle.Width), rRect)
            Case StringAlignment.Center
              intYPos += DrawImage(gCanvas, bmpCode, CInt((rRect.Width - rRect.Width * qrcStyle.Width) / 2), intYPos, CInt(rRect.Width * qrcStyle.Width), rRect)
            Case StringAlignment.Far
              intYPos += DrawImage(gCanvas, bmpCode, CInt(rRect.Width - rRect.Width * qrcStyle.Width), intYPos, CInt(rRect.Width * qrcStyle.Width), rRect)
          End Select
        End Using

      Case "box"
        Dim bsStyle As New ElementStyleBox(xeEntry)

        ' Space between the outer edge and the content on each side. With the defaults (margin 0,
        ' stroke 1, padding 2) it is 3, so a 400-pixel-wide area gives children 394 pixels
        ' starting 3 pixels in.
        Dim sngBoxOffset As Single = bsStyle.Margin + bsStyle.Stroke + bsStyle.Padding
        Dim intTopPos As Integer = intYPos
        ' The Single offset is rounded when stored back into the Integer Y.
        intYPos += sngBoxOffset

        ' Only X and Width are inset. Y stays the parent's, because vertical placement comes from
        ' the running intYPos.
        Dim rBoxRect As New System.Drawing.Rectangle(CInt(rRect.X + sngBoxOffset), _
                                                     rRect.Y, _
                                                     CInt(rRect.Width - sngBoxOffset * 2), _
                                                     rRect.Height)

        ' Only direct children are laid out here; a nested box lays out its own. Non-layout
        ' names fall through the Select in ProcessLayoutElement and add no height.
        For Each xeBoxEntry In xeEntry.Elements
          intYPos = ProcessLayoutElement(xeBoxEntry, gCanvas, rBoxRect, strToken, decTender, decPoints, sngFontSizeBase, intYPos)
        Next

        ' Bottom inset mirrors the top, so the box's total height is its children's height plus
        ' twice the offset.
        intYPos += sngBoxOffset

        ' The border is drawn after the children, because its height is only known once they are
        ' laid out. Pens are centred on the path, so shifting by Stroke / 2 keeps the whole stroke
        ' inside the margin.
        Using pLine As New Pen(Color.Black, bsStyle.Stroke)
          gCanvas.DrawRectangle(pLine, _
                                rRect.X + bsStyle.Margin + bsStyle.Stroke / 2, intTopPos + bsStyle.Margin + bsStyle.Stroke / 2, _
                                rRect.Width - (bsStyle.Margin + bsStyle.Stroke) * 2 - 1, _
                                (intYPos - intTopPos) - (bsStyle.Margin + bsStyle.Stroke) * 2 - 1)
        End Using

    End Select

    Return intYPos

  End Function

  ''' <summary>
  ''' Joins the element's text nodes and &lt;value&gt; children in document order. A value whose
  ''' source is "dollars" inserts the tender amount, and "points" inserts the points. Other child
  ''' elements and other sources add nothing.
  ''' </summary>
  Private Shared Function ProcessTextElement(ByVal xeEntry As System.Xml.Linq.XElement, _
                                             ByVal strToken As String, _
                                             ByVal decTender As Decimal, _
                                             ByVal decPoints As Decimal) As String

    Dim sbBuffer As New Text.StringBuilder

    For Each xn In xeEntry.Nodes
      If TypeOf xn Is Xml.Linq.XText Then
        sbBuffer.Append(DirectCast(xn, Xml.Linq.XText).Value)
      ElseIf TypeOf xn Is Xml.Linq.XElement Then
        Dim xeElement As Xml.Linq.XElement = DirectCast(xn, System.Xml.Linq.XElement)
        Select Case xeElement.Name.LocalName.ToLower
          Case "value"
            Dim vsStyle As New ElementStyleValue(xeElement)
            Select Case vsStyle.Source.ToLower
              Case "dollars"
                sbBuffer.Append(vsStyle.ApplyFormat(decTender))
              Case "points"
                sbBuffer.Append(vsStyle.ApplyFormat(decPoints))
            End Select
        End Select
      End If
    Next

    Return sbBuffer.ToString

  End Function

  ''' <summary>
  ''' Defaults are sans serif, size multiplier 1, regular and left. An attribute value that is not
  ''' recognised leaves the default in place.
  ''' </summary>
  Private Class ElementStyleText

    Public ReadOnly Property Family As Drawing.FontFamily
    Public ReadOnly Property Size As Single
    Public ReadOnly Property Style As Drawing.FontStyle
    Public ReadOnly Property Align As Drawing.StringAlignment

    Public Sub New(ByVal xeEntry As System.Xml.Linq.XElement)

      _Family = Drawing.FontFamily.GenericSansSerif
      _Size = 1
      _Style = Drawing.FontStyle.Regular
      _Align = Drawing.StringAlignment.Near

      For Each xaAttribute In xeEntry.Attributes

        Select Case xaAttribute.Name.LocalName.ToLower
          Case "family"
            Select Case xaAttribute.Value.ToLower
              Case "monospace"
                _Family = System.Drawing.FontFamily.GenericMonospace
              Case "sansserif"
                _Family = System.Drawing.FontFamily.GenericSansSerif
              Case "serif"
                _Family = System.Drawing.FontFamily.GenericSerif
            End Select
          Case "size"
            ' Template numbers use a dot, whatever the culture; text that is not a number throws.
            _Size = Single.Parse(xaAttribute.Value, Globalization.CultureInfo.InvariantCulture)
          Case "style"
            ' Style is a comma-separated list whose flags are OR-ed. For example, "bold, italic"
            ' gives Bold Or Italic, and unknown words are ignored.
            For Each sStyle As String In xaAttribute.Value.Split(","c)
              Select Case sStyle.Trim.ToLower
                Case "bold"
                  _Style = _Style Or Drawing.FontStyle.Bold
                Case "italic"
                  _Style = _Style Or Drawing.FontStyle.Italic
                Case "underline"
                  _Style = _Style Or Drawing.FontStyle.Underline
                Case "strikeout"
                  _Style = _Style Or Drawing.FontStyle.Strikeout
              End Select
            Next
          Case "align"
            Select Case xaAttribute.Value.ToLower
              Case "left"
                _Align = Drawing.StringAlignment.Near
              Case "center"
                _Align = Drawing.StringAlignment.Center
              Case "right"
                _Align = Drawing.StringAlignment.Far
            End Select
        End Select
      Next

    End Sub

  End Class

  ''' <summary>
  ''' Width is a fraction of the available width (default 1, the full width), and Source is a
  ''' template file name passed to TemplateFiles.Load.
  ''' </summary>
  Private Class ElementStyleImage

    Public ReadOnly Property Width As Single
    Public ReadOnly Property Source As String
    Public ReadOnly Property Align As Drawing.StringAlignment

    Public Sub New(ByVal xeEntry As System.Xml.Linq.XElement)

      _Width = 1
      _Align = Drawing.StringAlignment.Near

      For Each xaAttribute In xeEntry.Attributes
        Select Case xaAttribute.Name.LocalName.ToLower
          Case "width"
            _Width = Single.Parse(xaAttribute.Value, Globalization.CultureInfo.InvariantCulture)
          Case "src"
            _Source = xaAttribute.Value
          Case "align"
            Select Case xaAttribute.Value.ToLower
              Case "left"
                _Align = Drawing.StringAlignment.Near
              Case "center"
                _Align = Drawing.StringAlignment.Center
              Case "right"
                _Align = Drawing.StringAlignment.Far
            End Select
        End Select
      Next

    End Sub

  End Class

  ''' <summary>
  ''' Same width and align rules as an image, but without a source, because the QR code content is
  ''' always the token.
  ''' </summary>
  Private Class ElementStyleQRCode

    Public ReadOnly Property Width As Single
    Public ReadOnly Property Align As Drawing.StringAlignment

    Public Sub New(ByVal xeEntry As System.Xml.Linq.XElement)

      _Width = 1
      _Align = Drawing.StringAlignment.Near

      For Each xaAttribute In xeEntry.Attributes
        Select Case xaAttribute.Name.LocalName.ToLower
          Case "width"
            _Width = Single.Parse(xaAttribute.Value, Globalization.CultureInfo.InvariantCulture)
          Case "align"
            Select Case xaAttribute.Value.ToLower
              Case "left"
                _Align = Drawing.StringAlignment.Near
              Case "center"
                _Align = Drawing.StringAlignment.Center
              Case "right"
                _Align = Drawing.StringAlignment.Far
            End Select
        End Select
      Next

    End Sub

  End Class

  ''' <summary>
  ''' Format stays Nothing when the attribute is absent, and ApplyFormat treats that as "no format".
  ''' </summary>
  Private Class ElementStyleValue

    Public ReadOnly Property Source As String
    Public ReadOnly Property Format As String

    Public Sub New(ByVal xeEntry As System.Xml.Linq.XElement)

      For Each xaAttribute In xeEntry.Attributes
        Select Case xaAttribute.Name.LocalName.ToLower
          Case "source"
            _Source = xaAttribute.Value
          Case "format"
            _Format = xaAttribute.Value
        End Select
      Next

    End Sub

    ''' <summary>
    ''' Format is a .NET numeric format string applied with the current culture. For example, "0.00"
    ''' turns 12.5 into "12.50". Without a format, the default Decimal text keeps the value's own
    ''' scale.
    ''' </summary>
    Public Function ApplyFormat(ByVal decSource As Decimal) As String

      If Not (Format Is Nothing) Then
        Return decSource.ToString(Format)
      Else
        Return decSource.ToString
      End If

    End Function

  End Class

  ''' <summary>
  ''' All three values are in pixels and default to stroke 1, margin 0 and padding 2.
  ''' </summary>
  Private Class ElementStyleBox

    Public ReadOnly Property Stroke As Single
    Public ReadOnly Property Margin As Single
    Public ReadOnly Property Padding As Single

    Public Sub New(ByVal xeEntry As System.Xml.Linq.XElement)

      _Stroke = 1
      _Margin = 0
      _Padding = 2

      For Each xaAttribute In xeEntry.Attributes

        Select Case xaAttribute.Name.LocalName.ToLower
          Case "stroke"
            _Stroke = Single.Parse(xaAttribute.Value, Globalization.CultureInfo.InvariantCulture)
          Case "margin"
            _Margin = Single.Parse(xaAttribute.Value, Globalization.CultureInfo.InvariantCulture)
          Case "padding"
            _Padding = Single.Parse(xaAttribute.Value, Globalization.CultureInfo.InvariantCulture)
        End Select

      Next

    End Sub

  End Class

  ''' <summary>
  ''' Returns the height used, measured with wrapping at the rectangle width. The draw rectangle
  ''' uses that same width and height, so the text wraps exactly as measured.
  ''' </summary>
  Private Shared Function DrawText(ByVal gCanvas As Drawing.Graphics, _
                                   ByVal strText As String, _
                                   ByVal fFont As Drawing.Font, _
                                   ByVal saAlign As Drawing.StringAlignment, _
                                   ByVal intYPos As Integer, _
                                   ByVal rRect As Drawing.Rectangle) As Integer

    Dim szfContentSize As System.Drawing.SizeF

    Using sfFormat As New Drawing.StringFormat
      sfFormat.Alignment = saAlign
      ' Empty or missing text is measured with "#" but not drawn, so a blank text element still
      ' reserves one line of height in its font.
      If strText Is Nothing OrElse strText.Length = 0 Then
        szfContentSize = gCanvas.MeasureString("#", fFont, rRect.Width, sfFormat)
      Else
        szfContentSize = gCanvas.MeasureString(strText, fFont, rRect.Width, sfFormat)
        gCanvas.DrawString(strText, fFont, Drawing.Brushes.Black, New Drawing.RectangleF(rRect.Left, intYPos + rRect.Top, rRect.Width, szfContentSize.Height), sfFormat)
      End If
    End Using

    ' The height is rounded to whole pixels, so many lines can drift slightly from the measured
    ' total.
    Return CInt(szfContentSize.Height)

  End Function

  ''' <summary>
  ''' Draws the bitmap at intWidth and keeps its aspect ratio, then returns the drawn height so the
  ''' caller can advance Y. For example, a 200x100 bitmap drawn 300 wide gets a height of 150.
  ''' </summary>
  Private Shared Function DrawImage(ByVal gCanvas As Drawing.Graphics, _
                                    ByVal bBitmap As System.Drawing.Bitmap, _
                                    ByVal intXPos As Integer, _
                                    ByVal intYPos As Integer, _
                                    ByVal intWidth As Integer, _
                                    ByVal rRect As Drawing.Rectangle) As Integer

    Dim rTarget As Drawing.Rectangle = New System.Drawing.Rectangle(rRect.Left + intXPos, _
                                                                    intYPos + rRect.Top, _
                                                                    intWidth, _
                                                                    CInt(CSng(intWidth) / CSng(bBitmap.Width) * bBitmap.Height))

    gCanvas.DrawImage(bBitmap, rTarget)

    Return rTarget.Height

  End Function

  ''' <summary>
  ''' An intSize of 0 or less renders the matrix at its natural size. A positive intSize asks for a
  ''' square output of that many pixels.
  ''' </summary>
  Private Shared Function GenerateQrBitmap(ByVal strToken As String, _
                                           Optional ByVal intSize As Integer = 0) As System.Drawing.Bitmap

    Dim qrcOptions As New ZXing.QrCode.QrCodeEncodingOptions
    ' The token is encoded as UTF-8 without an ECI marker segment in the symbol.
    qrcOptions.DisableECI = True
    qrcOptions.CharacterSet = "UTF-8"
    Dim bwQrCode As New BarcodeWriter
    bwQrCode.Format = BarcodeFormat.QR_CODE
    bwQrCode.Options = qrcOptions
    ' The matrix is encoded before any size is set. The size written to the shared options object
    ' below therefore affects only how Write renders the matrix, not the encoding.
    Dim bmOutput As BitMatrix = bwQrCode.Encode(strToken)
    If intSize > 0 Then
      qrcOptions.Width = intSize
      qrcOptions.Height = intSize
    Else
      qrcOptions.Width = bmOutput.Width
      qrcOptions.Height = bmOutput.Height
    End If
    Return bwQrCode.Write(bmOutput)

  End Function

End Class
