' Draws a clickable WinForms control as a filled rounded rectangle with centred text, optionally
' with a rounded arrow point on its left or right side. Every property setter stores its value and
' calls Invalidate, and the mouse handlers flip a private pressed flag, so every visual change
' ends up in OnPaint. OnPaint asks RedrawControl for a freshly drawn bitmap of the client area and
' copies it to the screen. The outline is therefore rebuilt from the current size, direction and
' pressed state on each paint, and the pressed flag chooses between the active and the normal fill
' colour.
Imports System.ComponentModel

<DefaultEvent("Click")> _
Public Class ArrowButton
    Inherits Control

    ''' <summary>
    ''' None gives a plain rounded rectangle, and Left or Right adds the point on that side; any
    ''' value other than Left or Right falls to the Case Else branch in RedrawControl and draws the
    ''' plain shape.
    ''' </summary>
    Public Enum ArrowDirectionEnum
        None
        [Left]
        Right
    End Enum

    ''' <summary>
    ''' Overridden to add Invalidate, because the text is drawn by RedrawControl and not by the base
    ''' control.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' BackColor is not the button fill: RedrawControl clears the whole bitmap with it, so it shows
    ''' only in the corners and around the arrow, outside the filled path.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            MyBase.BackColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The DefaultValue string names the same colour as the field initialiser, so the designer
    ''' leaves the property out of generated code only while it is unchanged.
    ''' </summary>
    <DefaultValue(GetType(Color), "White")> _
    Public Property ButtonTextColor() As Color
        Get
            Return m_cButtonTextColor
        End Get
        Set(value As Color)
            m_cButtonTextColor = value
            Invalidate()
        End Set
    End Property
    Private m_cButtonTextColor As Color = Color.White

    ''' <summary>
    ''' Fill of the outline while the button is not pressed; the hex string in the attribute mirrors
    ''' the FromArgb value on the field.
    ''' </summary>
    <DefaultValue(GetType(Color), "0xFF222222")> _
    Public Property ButtonBackColor() As Color
        Get
            Return m_cButtonBackColor
        End Get
        Set(value As Color)
            m_cButtonBackColor = value
            Invalidate()
        End Set
    End Property
    Private m_cButtonBackColor As Color = Color.FromArgb(&HFF222222)

    ''' <summary>
    ''' Fill used while the left button is held down, picked by the pressed flag in RedrawControl.
    ''' </summary>
    <DefaultValue(GetType(Color), "0xFF3A8987")> _
    Public Property ButtonActiveColor() As Color
        Get
            Return m_cButtonActiveColor
        End Get
        Set(value As Color)
            m_cButtonActiveColor = value
            Invalidate()
        End Set
    End Property
    Private m_cButtonActiveColor As Color = Color.FromArgb(&HFF3A8987)

    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(value As Font)
            MyBase.Font = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Changing the direction reshapes the outline and moves the text rectangle, so a repaint is
    ''' requested.
    ''' </summary>
    <DefaultValue(GetType(ArrowDirectionEnum), "None")> _
    Public Property ArrowDirection() As ArrowDirectionEnum
        Get
            Return m_adArrowDirection
        End Get
        Set(value As ArrowDirectionEnum)
            m_adArrowDirection = value
            Invalidate()
        End Set
    End Property
    Private m_adArrowDirection As ArrowDirectionEnum = ArrowDirectionEnum.None

    ''' <summary>
    ''' Drives both the corner arcs and the text inset: the text rectangle starts BORDER_RADIUS in
    ''' from the top, the bottom and each straight side.
    ''' </summary>
    Const BORDER_RADIUS As Single = 10
    ''' <summary>
    ''' Half of BORDER_RADIUS, that is 5, used at the arrow tip; sngAngleMargin in RedrawControl is
    ''' this times cos 45°, about 3.54.
    ''' </summary>
    Const BORDER_RADIUS_POINT As Single = BORDER_RADIUS / 2

    Public Sub New()
        MyBase.New()

        ' Opaque with AllPaintingInWmPaint stops the base from erasing the background, UserPaint
        ' hands all drawing to OnPaint, StandardClick lets Click be raised, and ResizeRedraw
        ' repaints on every resize, which the size-dependent outline needs.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.Opaque Or ControlStyles.UserPaint Or ControlStyles.StandardClick Or ControlStyles.ResizeRedraw, True)
    End Sub

    ''' <summary>
    ''' Only the left button sets the pressed look; the And mask still matches when other buttons
    ''' are reported in the same event.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            m_blnMouseDown = True
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' The flag is cleared before the base call, the reverse order of OnMouseDown, so the released
    ''' repaint is already queued when MouseUp handlers run.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            m_blnMouseDown = False
            Invalidate()
        End If
        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>
    ''' The screen receives the finished image in one copy, and the bitmap is disposed as soon as it
    ''' has been copied.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Using bmpControlImage As Bitmap = RedrawControl()
            e.Graphics.DrawImageUnscaled(bmpControlImage, 0, 0)
        End Using
    End Sub

    ''' <summary>
    ''' Creates a new bitmap at the current client size on every call; the caller owns it and must
    ''' dispose it, as OnPaint does with Using.
    ''' </summary>
    Private Function RedrawControl() As Bitmap
        Dim bmpControlImage As New Bitmap(ClientSize.Width, ClientSize.Height, Imaging.PixelFormat.Format24bppRgb)

        Using g As Graphics = Graphics.FromImage(bmpControlImage)
            ' Because the Opaque style suppresses background painting, this clear is what fills
            ' the area outside the button outline.
            g.Clear(Me.BackColor)

            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            ' Y of the arrow tip; for example, height 40 gives 20.
            Dim fVerticalCenter As Single = bmpControlImage.Height / 2
            ' 5 × cos 45° ≈ 3.54, added to the vertical middle to place the corners beside the
            ' arrow.
            Dim sngAngleMargin As Single = (BORDER_RADIUS_POINT * Math.Cos(45 * Math.PI / 180))

            ' Each arc is appended, then a straight line runs from its EndPoint to the next arc's
            ' StartPoint, and the last line returns to the first arc's StartPoint, giving one
            ' closed outline.
            Dim gpGraphicsPath As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
            Dim rtTextRect As RectangleF

            Select Case m_adArrowDirection
                ' Segments run arrow tip, top-left, top-right, bottom-right, bottom-left; the two
                ' corners beside the tip sweep 45 instead of 90 and take sngEndOfArrow as their
                ' first argument instead of BORDER_RADIUS.
                Case ArrowDirectionEnum.Left
                    ' For example, height 40 gives 20 + 3.54 = 23.54, which is also the left edge
                    ' of the text rectangle.
                    Dim sngEndOfArrow As Single = fVerticalCenter + sngAngleMargin
                    Dim arcArrow As ArcResult = CalculateArc(BORDER_RADIUS_POINT, fVerticalCenter, BORDER_RADIUS_POINT, 135, 90)
                    Dim arcTopLeft As ArcResult = CalculateArc(sngEndOfArrow, BORDER_RADIUS, BORDER_RADIUS, 225, 45)
                    Dim arcTopRight As ArcResult = CalculateArc(bmpControlImage.Width - BORDER_RADIUS, BORDER_RADIUS, BORDER_RADIUS, -90, 90)
                    Dim arcBottomRight As ArcResult = CalculateArc(bmpControlImage.Width - BORDER_RADIUS, bmpControlImage.Height - BORDER_RADIUS, BORDER_RADIUS, 0, 90)
                    Dim arcBottomLeft As ArcResult = CalculateArc(sngEndOfArrow, bmpControlImage.Height - BORDER_RADIUS, BORDER_RADIUS, 90, 45)

                    arcArrow.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcArrow.EndPoint, arcTopLeft.StartPoint)
                    arcTopLeft.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcTopLeft.EndPoint, arcTopRight.StartPoint)
                    arcTopRight.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcTopRight.EndPoint, arcBottomRight.StartPoint)
                    arcBottomRight.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcBottomRight.EndPoint, arcBottomLeft.StartPoint)
                    arcBottomLeft.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcBottomLeft.EndPoint, arcArrow.StartPoint)

                    ' For example, 120 x 40 gives x 23.54, width 120 - 10 - 23.54 = 86.46 and
                    ' height 40 - 20 = 20.
                    rtTextRect = New RectangleF(sngEndOfArrow, BORDER_RADIUS, bmpControlImage.Width - BORDER_RADIUS - sngEndOfArrow, bmpControlImage.Height - BORDER_RADIUS - BORDER_RADIUS)

                Case ArrowDirectionEnum.Right
                    ' Example: height 40 gives 20 + 3.54 = 23.54. The right corner arcs are
                    ' centred at Width minus this value, mirroring the Left case.
                    Dim sngEndOfArrow As Single = fVerticalCenter + sngAngleMargin
                    ' Segments run arrow tip, bottom-right, bottom-left, top-left, top-right, the
                    ' reverse walk of the Left case, with 45-degree sweeps on the two corners
                    ' beside the tip.
                    Dim arcArrow As ArcResult = CalculateArc(bmpControlImage.Width - BORDER_RADIUS_POINT, fVerticalCenter, BORDER_RADIUS_POINT, -45, 90)
                    Dim arcBottomRight As ArcResult = CalculateArc(bmpControlImage.Width - sngEndOfArrow, bmpControlImage.Height - BORDER_RADIUS, BORDER_RADIUS, 45, 45)
                    Dim arcBottomLeft As ArcResult = CalculateArc(BORDER_RADIUS, bmpControlImage.Height - BORDER_RADIUS, BORDER_RADIUS, 90, 90)
                    Dim arcTopLeft As ArcResult = CalculateArc(BORDER_RADIUS, BORDER_RADIUS, BORDER_RADIUS, 180, 90)
                    Dim arcTopRight As ArcResult = CalculateArc(bmpControlImage.Width - sngEndOfArrow, BORDER_RADIUS, BORDER_RADIUS, -90, 45)

                    arcArrow.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcArrow.EndPoint, arcBottomRight.StartPoint)
                    arcBottomRight.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcBottomRight.EndPoint, arcBottomLeft.StartPoint)
                    arcBottomLeft.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcBottomLeft.EndPoint, arcTopLeft.StartPoint)
                    arcTopLeft.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcTopLeft.EndPoint, arcTopRight.StartPoint)
                    arcTopRight.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcTopRight.EndPoint, arcArrow.StartPoint)

                    ' Example: 120 x 40 gives x 10, width 120 - 10 - 23.54 = 86.46, height 20.
                    rtTextRect = New RectangleF(BORDER_RADIUS, BORDER_RADIUS, bmpControlImage.Width - BORDER_RADIUS - sngEndOfArrow, bmpControlImage.Height - BORDER_RADIUS - BORDER_RADIUS)

                ' Four 90-degree corners; for example, 120 x 40 gives a text rectangle of 10, 10,
                ' 100, 20.
                Case Else
                    Dim arcTopLeft As ArcResult = CalculateArc(BORDER_RADIUS, BORDER_RADIUS, BORDER_RADIUS, 180, 90)
                    Dim arcTopRight As ArcResult = CalculateArc(bmpControlImage.Width - BORDER_RADIUS, BORDER_RADIUS, BORDER_RADIUS, -90, 90)
                    Dim arcBottomRight As ArcResult = CalculateArc(bmpControlImage.Width - BORDER_RADIUS, bmpControlImage.Height - BORDER_RADIUS, BORDER_RADIUS, 0, 90)
                    Dim arcBottomLeft As ArcResult = CalculateArc(BORDER_RADIUS, bmpControlImage.Height - BORDER_RADIUS, BORDER_RADIUS, 90, 90)

                    arcTopLeft.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcTopLeft.EndPoint, arcTopRight.StartPoint)
                    arcTopRight.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcTopRight.EndPoint, arcBottomRight.StartPoint)
                    arcBottomRight.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcBottomRight.EndPoint, arcBottomLeft.StartPoint)
                    arcBottomLeft.Add(gpGraphicsPath)
                    gpGraphicsPath.AddLine(arcBottomLeft.EndPoint, arcTopLeft.StartPoint)

                    rtTextRect = New RectangleF(BORDER_RADIUS, BORDER_RADIUS, bmpControlImage.Width - BORDER_RADIUS - BORDER_RADIUS, bmpControlImage.Height - BORDER_RADIUS - BORDER_RADIUS)
            End Select

            gpGraphicsPath.CloseFigure()

            ' The pressed flag set by OnMouseDown picks ButtonActiveColor, otherwise
            ' ButtonBackColor is used.
            If m_blnMouseDown Then
                Using sbrButtonFill As New SolidBrush(m_cButtonActiveColor)
                    g.FillPath(sbrButtonFill, gpGraphicsPath)
                End Using
            Else
                Using sbrButtonFill As New SolidBrush(m_cButtonBackColor)
                    g.FillPath(sbrButtonFill, gpGraphicsPath)
                End Using
            End If
            ' The path is needed only for the fill, so it is released before the text is drawn.
            gpGraphicsPath.Dispose()

            ' Controls of height 20 or less, or too narrow after the insets, get no text; for
            ' example, height 20 leaves 20 - 10 - 10 = 0.
            If rtTextRect.Width > 0 AndAlso rtTextRect.Height > 0 Then
                Using sbrText As New SolidBrush(m_cButtonTextColor)
                    ' Single line, centred both ways in the inset rectangle; NoClip lets text
                    ' wider than the rectangle draw past it instead of being cut off.
                    Using sfFormat As New StringFormat(StringFormatFlags.FitBlackBox Or StringFormatFlags.NoClip Or StringFormatFlags.NoWrap)
                        sfFormat.Alignment = StringAlignment.Center
                        sfFormat.LineAlignment = StringAlignment.Center
                        g.DrawString(Me.Text, Me.Font, sbrText, rtTextRect, sfFormat)
                    End Using
                End Using
            End If
        End Using

        Return bmpControlImage
    End Function

#Region "Private Variables"
    ''' <summary>
    ''' True from a left-button down until the matching up, and read by RedrawControl to choose the
    ''' fill.
    ''' </summary>
    Private m_blnMouseDown As Boolean
#End Region
End Class
