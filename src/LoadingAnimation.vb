' Draws a spinning loading indicator as a ring of rounded bars whose opacity rises bar by bar,
' turning by one bar position on each timer tick. Each frame is drawn into a back-buffer bitmap by
' UpdateBackBuffer whenever the step, bar count or quality changes. OnPaint then only copies that
' bitmap, and background painting is suppressed so frames do not flicker. Resize swaps in a bitmap
' of the new client size, and Disposed releases it.
Option Strict On

Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports ZXing

Public Class LoadingAnimation

    ''' <summary>
    ''' Holds the last rendered frame at client size; it is Nothing after the control is disposed.
    ''' </summary>
    Private m_bBackBuffer As Bitmap
    ''' <summary>
    ''' Rotation offset counted in bar positions, which the tick handler keeps in 0 to NumBars - 1.
    ''' </summary>
    Private m_intAnimationStep As Integer
    Private m_intNumBars As Integer = 12
    <DefaultValue(12)>
    Public Property NumBars() As Integer
        Get
            Return m_intNumBars
        End Get
        Set(ByVal value As Integer)
            ' Only a real change rebuilds the frame, so setting the same count does nothing.
            If m_intNumBars <> value Then
                m_intNumBars = value
                UpdateBackBuffer()
                Invalidate()
            End If
        End Set
    End Property

    <DefaultValue(100)>
    Public Property Interval() As Integer
        Get
            ' Reads and writes the timer directly, so changing the speed needs no redraw.
            Return timAnimation.Interval
        End Get
        Set(ByVal value As Integer)
            timAnimation.Interval = value
        End Set
    End Property

    Private m_blnHighQuality As Boolean = True
    <DefaultValue(True)>
    Public Property HighQuality() As Boolean
        Get
            Return m_blnHighQuality
        End Get
        Set(ByVal value As Boolean)
            ' Quality only switches the smoothing and compositing modes used in UpdateBackBuffer,
            ' but the frame is redrawn so the change shows at once.
            If m_blnHighQuality <> value Then
                m_blnHighQuality = value
                UpdateBackBuffer()
                Invalidate()
            End If
        End Set
    End Property


    Public Sub New()
        ' With UserPaint and AllPaintingInWmPaint, and with OnPaintBackground left empty, every
        ' pixel comes from the buffer and there is no separate erase before each frame.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        m_bBackBuffer = New Drawing.Bitmap(ClientSize.Width, ClientSize.Height, Imaging.PixelFormat.Format24bppRgb)
        ' Renders the first frame so the control shows bars before the first tick.
        UpdateBackBuffer()
    End Sub

#Region "Runtime"

    Private Sub timAnimation_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timAnimation.Tick
        ' Mod wraps the step: with 12 bars, step 11 becomes 0, so the ring makes a full turn every
        ' NumBars ticks.
        m_intAnimationStep = (m_intAnimationStep + 1) Mod m_intNumBars
        UpdateBackBuffer()
        Me.Invalidate()
    End Sub

    Private Sub LoadingAnimation_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A control with no area, e.g. on a minimised form, keeps its buffer until it has one.
        If ClientSize.Width = 0 OrElse ClientSize.Height = 0 Then Return
        ' The buffer is Nothing after the Disposed handler has run, so a fresh bitmap is made
        ' instead of resizing.
        If m_bBackBuffer Is Nothing Then
            m_bBackBuffer = New Drawing.Bitmap(ClientSize.Width, ClientSize.Height, Imaging.PixelFormat.Format24bppRgb)
            UpdateBackBuffer()
            Me.Invalidate()
        ElseIf Me.ClientSize.Width <> m_bBackBuffer.Width OrElse Me.ClientSize.Height <> m_bBackBuffer.Height Then
            ' The old bitmap is disposed before it is replaced, so each resize frees its GDI
            ' memory.
            m_bBackBuffer.Dispose()
            m_bBackBuffer = New Drawing.Bitmap(ClientSize.Width, ClientSize.Height, Imaging.PixelFormat.Format24bppRgb)
            UpdateBackBuffer()
            Me.Invalidate()
        End If
    End Sub

    Private Sub LoadingAnimation_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If m_bBackBuffer IsNot Nothing Then
            m_bBackBuffer.Dispose()
            m_bBackBuffer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Left empty on purpose, because UpdateBackBuffer already clears the frame to BackColor.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Without a buffer, the control just fills with BackColor.
        If m_bBackBuffer IsNot Nothing Then
            e.Graphics.DrawImageUnscaled(m_bBackBuffer, 0, 0)
        Else
            e.Graphics.Clear(BackColor)
        End If
    End Sub

    Private Sub UpdateBackBuffer()
        Dim mxTransform As Matrix
        ' Resets the step when NumBars shrinks below it, for example step 10 with NumBars set to
        ' 6. A step equal to NumBars is kept, but it adds a full 360 degrees and so looks the same
        ' as 0.
        If m_intAnimationStep > m_intNumBars Then m_intAnimationStep = 0
        Dim intStep As Integer

        ' Builds one bar in unit space: a rounded shape 0.1 wide, centred on x = 0 and running
        ' from about y 0.3 to 0.85. The transform below then places it inside the -1..1 square.
        Dim pBarShape As New GraphicsPath
        pBarShape.StartFigure()
        pBarShape.AddArc(-0.05!, 0.75!, 0.1!, 0.1!, 0.0!, 180.0!)
        pBarShape.AddLine(-0.05!, 0.3!, -0.05!, 0.7!)
        pBarShape.AddArc(-0.05!, 0.3!, 0.1!, 0.1!, 180.0!, 180.0!)
        pBarShape.AddLine(0.05!, 0.7!, 0.05!, 0.3!)
        pBarShape.CloseFigure()

        If m_bBackBuffer IsNot Nothing Then
            Using g As Graphics = Graphics.FromImage(m_bBackBuffer)
                g.Clear(BackColor)
                If m_blnHighQuality Then
                    g.CompositingQuality = CompositingQuality.HighQuality
                    g.SmoothingMode = SmoothingMode.HighQuality
                Else
                    g.CompositingQuality = CompositingQuality.HighSpeed
                    g.SmoothingMode = SmoothingMode.HighSpeed
                End If

                For intStep = 0 To m_intNumBars - 1
                    ' Alpha grows with the bar index. With 12 bars, bar 0 is fully transparent,
                    ' bar 6 gets Int(0.5 * 255) = 127 and bar 11 gets 233, so no bar reaches 255.
                    Using sbBar As New SolidBrush(Color.FromArgb(CInt(Int(CSng(intStep) / CSng(m_intNumBars) * 255.0!)), ForeColor))
                        ' Maps the -1..1 square onto the bitmap: (-1,-1) goes to (0,0), (1,-1) to
                        ' (Width,0) and (-1,1) to (0,Height). The ring is therefore centred and is
                        ' stretched to an ellipse on a non-square control.
                        mxTransform = New Matrix(New RectangleF(-1.0!, -1.0!, 2.0!, 2.0!), New PointF() {New PointF(0.0!, 0.0!), New PointF(m_bBackBuffer.Width, 0.0!), New PointF(0.0!, m_bBackBuffer.Height)})
                        ' The angle is the bar's slot plus the animation offset. For example, with
                        ' 12 bars at step 2, bar 3 sits at 90 + 60 = 150 degrees. Rotate prepends
                        ' by default, so it turns about the unit origin before scaling.
                        mxTransform.Rotate(CSng(intStep) / CSng(m_intNumBars) * 360.0! + CSng(m_intAnimationStep) / CSng(m_intNumBars) * 360.0!)
                        g.Transform = mxTransform
                        mxTransform.Dispose()
                        g.FillPath(sbBar, pBarShape)
                    End Using
                Next intStep
            End Using
        End If
        ' The path is rebuilt on every call and freed once all bars are filled.
        pBarShape.Dispose()
    End Sub

#End Region

End Class
