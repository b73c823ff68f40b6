Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Windows.Forms

''' <summary>
''' Double-clicking the control in the designer opens its Click handler.
''' </summary>
<DefaultEvent("Click")>
Public Class ImageButton
    Inherits Control

#Region "Constructors"

    ''' <summary>
    ''' Creator
    ''' </summary>
    Public Sub New()
        ' Set styles
        SetStyle(ControlStyles.StandardClick Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Opaque, True)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' The text that we are going to show within the button
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value

            ' Invalidate
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The backcolor of the object
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.BackColor = value

            ' Invalidate
            Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' The forecolor of the object
    ''' </summary>
    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.ForeColor = value

            ' Invalidate
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The font of the object
    ''' </summary>
    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            MyBase.Font = value

            ' Invalidate
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The control only holds this bitmap and never disposes it; the caller keeps ownership.
    ''' </summary>
    Dim m_bImage As Bitmap = Nothing
    ''' <summary>
    ''' The image that we are going to show
    ''' </summary>
    <DefaultValue(CType(Nothing, Bitmap))> _
    Public Property Image() As Bitmap
        Get
            Return m_bImage
        End Get
        Set(ByVal value As Bitmap)
            m_bImage = value

            ' Invalidate
            Invalidate()
        End Set
    End Property

    Dim m_intImageTextDistance As Integer = 15
    ''' <summary>
    ''' The distance between the image and the text
    ''' </summary>
    <DefaultValue(15)> _
    Public Property ImageTextDistance
        Get
            Return m_intImageTextDistance
        End Get
        Set(ByVal value)
            ' The property has no declared type, so it is Object, and the value is converted to
            ' Integer here; the value must convert to Integer.
            m_intImageTextDistance = value
            Invalidate()
        End Set
    End Property

#End Region

#Region "Overriden methods"
    ''' <summary>
    ''' Paint event
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Every paint builds a new full-size bitmap and disposes it here. The Opaque style skips
        ' background painting, so this bitmap has to cover the whole client area. A zero-width or
        ' zero-height client area makes the Bitmap constructor throw.
        Using bmpButton As Bitmap = RedrawControl()
            ' Draw
            e.Graphics.DrawImageUnscaled(bmpButton, 0, 0)
        End Using
    End Sub
#End Region

#Region "Common methods"

    ''' <summary>
    ''' Redraw the control because we had a change
    ''' </summary>
    Private Function RedrawControl() As Bitmap

        ' Define vars
        Dim szText As SizeF
        Dim fltImageX As Single
        Dim fltImageY As Single
        Dim fltTextY As Single

        ' Create image
        Dim bmpButton As New Bitmap(ClientSize.Width, ClientSize.Height, PixelFormat.Format24bppRgb)

        ' Get graphics object
        Using g As Graphics = Graphics.FromImage(bmpButton)

            ' Clear
            g.Clear(BackColor)

            ' Set properties
            g.CompositingQuality = CompositingQuality.HighQuality
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.PixelOffsetMode = PixelOffsetMode.HighQuality
            g.SmoothingMode = SmoothingMode.HighQuality
            g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

            ' Define string format
            Using stringFormat As New StringFormat(StringFormatFlags.FitBlackBox)

                ' Set formatflags and alignment
                stringFormat.Alignment = StringAlignment.Center
                ' Near alignment is used because vertical placement comes from fltTextY, not from
                ' the format.
                stringFormat.LineAlignment = StringAlignment.Near

                ' Get text size
                szText = g.MeasureString(Text, Me.Font, New SizeF(ClientSize.Width, ClientSize.Height), stringFormat)

                ' Check if there's an image
                If m_bImage IsNot Nothing Then

                    ' Do image and text
                    ' X value of image
                    fltImageX = (ClientSize.Width - m_bImage.Width) / 2
                    ' Picture and text are centred together as one block. Example: height 100,
                    ' text 20, gap 15, picture 32 gives (100 - 20 - 15 - 32) / 2 = 16.5. The value
                    ' goes negative when the content is taller than the control.
                    fltImageY = (ClientSize.Height - szText.Height - m_intImageTextDistance - m_bImage.Height) / 2

                    ' Text Y
                    fltTextY = (fltImageY + m_intImageTextDistance + m_bImage.Height)

                Else

                    ' Do text only
                    fltImageX = 0
                    ' These are unused in the text-only case, because the picture is drawn only
                    ' when one is set.
                    fltImageY = 0

                    ' Text Y
                    fltTextY = (ClientSize.Height - szText.Height) / 2

                End If

                ' Draw image
                If m_bImage IsNot Nothing Then
                    ' Passing the pixel width and height draws the picture at its pixel size,
                    ' ignoring its stored resolution.
                    g.DrawImage(m_bImage, fltImageX, fltImageY, m_bImage.Width, m_bImage.Height)
                End If

                ' Draw text
                Using foreBrush As New SolidBrush(ForeColor)
                    ' The text gets only the area from fltTextY down to the bottom edge.
                    g.DrawString(Text, Me.Font, foreBrush, _
                        New RectangleF(0, fltTextY, ClientSize.Width, ClientSize.Height - fltTextY), stringFormat)
                End Using

            End Using


        End Using


        Return bmpButton
    End Function

#End Region

End Class
