' A flat rectangular button that acts either as an ordinary push button or, when ButtonToggle is
' set, as an on/off switch. One private flag holds both meanings: in push mode the left-button
' handlers set and clear it, while in toggle mode only clicks flip it, and ToggleStateChanged
' reports the new value in place of Click. ButtonEnabled set to False blocks mouse-down and click
' handling and hides the text. Every setter invalidates, and OnPaint copies a bitmap from
' RedrawControl showing a fill chosen by the flag, centred text and a border.
Imports System.ComponentModel

<DefaultEvent("Click")> _
Public Class MaskButton
    Inherits Control

#Region "Inline Class - ToggleStateChangedEventArgs"

    ''' <summary>
    ''' Carries the state after a toggle flip; the constructor is Friend, so only this assembly
    ''' creates instances.
    ''' </summary>
    Public Class ToggleStateChangedEventArgs
        Inherits EventArgs

        Private m_blnNewState As Boolean
        Public ReadOnly Property NewState() As Boolean
            Get
                Return m_blnNewState
            End Get
        End Property

        Friend Sub New(ByVal blnNewState As Boolean)
            MyBase.New()
            m_blnNewState = blnNewState
        End Sub

    End Class

#End Region

    ''' <summary>
    ''' Raised only in toggle mode, from OnClick and OnDoubleClick; setting ToggleState from code
    ''' does not raise it.
    ''' </summary>
    Public Event ToggleStateChanged As ToggleStateChangedEventHandler
    Public Delegate Sub ToggleStateChangedEventHandler(ByVal sender As Object, ByVal e As ToggleStateChangedEventArgs)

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

    <DefaultValue(GetType(Color), "0xFFFBE086")> _
    Public Property ButtonTextColor() As Color
        Get
            Return m_cButtonTextColor
        End Get
        Set(value As Color)
            m_cButtonTextColor = value
            Invalidate()
        End Set
    End Property
    Private m_cButtonTextColor As Color = Color.FromArgb(&HFFFBE086)

    <DefaultValue(GetType(Color), "0xFF3A8987")> _
    Public Property ButtonBorderColor() As Color
        Get
            Return m_cButtonBorderColor
        End Get
        Set(value As Color)
            m_cButtonBorderColor = value
            Invalidate()
        End Set
    End Property
    Private m_cButtonBorderColor As Color = Color.FromArgb(&HFF3A8987)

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

    ''' <summary>
    ''' Turning this off also clears the pressed flag, which in toggle mode resets the switch to
    ''' off.
    ''' </summary>
    <DefaultValue(True)> _
    Public Property ButtonEnabled() As Boolean
        Get
            Return m_blnButtonEnabled
        End Get
        Set(value As Boolean)
            m_blnButtonEnabled = value

            If value = False Then m_blnMouseDown = False
            Invalidate()
        End Set
    End Property
    Private m_blnButtonEnabled As Boolean = True

    ''' <summary>
    ''' Switching mode leaves the pressed flag as it is, so the current state carries over into the
    ''' new mode.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property ButtonToggle() As Boolean
        Get
            Return m_blnButtonToggle
        End Get
        Set(value As Boolean)
            m_blnButtonToggle = value
            Invalidate()
        End Set
    End Property
    Private m_blnButtonToggle As Boolean = False

    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(value As Font)
            MyBase.Font = value
            Invalidate()
        End Set
    End Property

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
    ''' Outside toggle mode the getter returns False even while the button is held, and the setter
    ''' does nothing.
    ''' </summary>
    Public Property ToggleState As Boolean
        Get
            If m_blnButtonToggle Then Return m_blnMouseDown
            Return False
        End Get
        Set(value As Boolean)
            If m_blnButtonToggle = False Then Exit Property

            m_blnMouseDown = value
            Invalidate()
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.Opaque Or ControlStyles.UserPaint Or ControlStyles.StandardClick Or ControlStyles.ResizeRedraw, True)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        ' When the button is disabled, the base handler is skipped too, so MouseDown subscribers
        ' are not raised.
        If m_blnButtonEnabled = False Then Exit Sub

        MyBase.OnMouseDown(e)

        ' In toggle mode pressing the mouse has no visual effect; the state changes only on click.
        If m_blnButtonToggle = False AndAlso ((e.Button And MouseButtons.Left) = MouseButtons.Left) Then
            m_blnMouseDown = True
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' In toggle mode a click flips the flag and raises ToggleStateChanged in place of Click; the
    ''' flag changes before handlers run, so reading ToggleState inside a handler already gives the
    ''' new value.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        If m_blnButtonEnabled = False Then Exit Sub

        If m_blnButtonToggle Then
            m_blnMouseDown = Not m_blnMouseDown
            Invalidate()
            RaiseEvent ToggleStateChanged(Me, New ToggleStateChangedEventArgs(m_blnMouseDown))
        Else
            MyBase.OnClick(e)
        End If
    End Sub

    ''' <summary>
    ''' Handled like a click: in toggle mode it flips the state again, otherwise it calls the base
    ''' OnClick, so Click is raised and DoubleClick is not.
    ''' </summary>
    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        If m_blnButtonEnabled = False Then Exit Sub

        If m_blnButtonToggle Then
            m_blnMouseDown = Not m_blnMouseDown
            Invalidate()
            RaiseEvent ToggleStateChanged(Me, New ToggleStateChangedEventArgs(m_blnMouseDown))
        Else
            MyBase.OnClick(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        ' There is no ButtonEnabled check here, so releasing the left button in push mode clears
        ' the press whatever the enabled state.
        If m_blnButtonToggle = False AndAlso ((e.Button And MouseButtons.Left) = MouseButtons.Left) Then
            m_blnMouseDown = False
            Invalidate()
        End If
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Using bmpControlImage As Bitmap = RedrawControl()
            e.Graphics.DrawImageUnscaled(bmpControlImage, 0, 0)
        End Using
    End Sub

    Private Function RedrawControl() As Bitmap
        Dim bmpControlImage As New Bitmap(ClientSize.Width, ClientSize.Height, Imaging.PixelFormat.Format24bppRgb)

        Using g As Graphics = Graphics.FromImage(bmpControlImage)
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            ' The whole client area is filled, with the active colour while pressed or toggled on.
            If m_blnMouseDown Then
                g.Clear(m_cButtonActiveColor)
            Else
                g.Clear(m_cButtonBackColor)
            End If

            ' A disabled button shows only fill and border.
            If m_blnButtonEnabled Then
                ' One-pixel inset inside the border; for example, 100 x 30 gives 1, 1, 98, 28, and
                ' a width or height under 3 skips the text.
                Dim tmpTextRect As RectangleF = New Rectangle(1, 1, bmpControlImage.Width - 2, bmpControlImage.Height - 2)
                If tmpTextRect.Width > 0 AndAlso tmpTextRect.Height > 0 Then
                    Using sbrText As New SolidBrush(m_cButtonTextColor)
                        Using sfFormat As New StringFormat(StringFormatFlags.FitBlackBox Or StringFormatFlags.NoClip Or StringFormatFlags.NoWrap)
                            sfFormat.Alignment = StringAlignment.Center
                            sfFormat.LineAlignment = StringAlignment.Center
                            g.DrawString(Me.Text, Me.Font, sbrText, tmpTextRect, sfFormat)
                        End Using
                    End Using
                End If
            End If

            ' Drawn last, so the border sits over both fill and text.
            Using penBorder As New Pen(m_cButtonBorderColor)
                g.DrawRectangle(penBorder, 0, 0, bmpControlImage.Width, bmpControlImage.Height)
            End Using

            ' Forces pending drawing operations to run before the bitmap is handed back.
            g.Flush()
        End Using

        Return bmpControlImage
    End Function
#Region "Private Variables"
    ''' <summary>
    ''' Pressed state in push mode and on/off state in toggle mode; ToggleState exposes it only in
    ''' toggle mode.
    ''' </summary>
    Private m_blnMouseDown As Boolean
#End Region
End Class
