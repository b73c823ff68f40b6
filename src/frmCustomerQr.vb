''' <summary>
''' Shows a window with a QR code and two lines of text, which callers set through the Token, Line1
''' and Line2 properties. On load, the window moves to its saved position from the shared settings
''' and is forced topmost with a Win32 call. The user can drag the window by pressing on the form or
''' on any of its three child controls. All four share the same mouse handlers, which track the
''' press point and the drag flags, and each left-button release writes the window's position back
''' to the settings.
''' </summary>
Public Class frmCustomerQr
    Public Property Token() As String
        Get
            Return qcdQrCode.QrCodeData
        End Get
        Set(ByVal value As String)
            qcdQrCode.QrCodeData = value
        End Set
    End Property

    Public Property Line1() As String
        Get
            Return lblQrLine1.Text
        End Get
        Set(ByVal value As String)
            lblQrLine1.Text = value
        End Set
    End Property

    Public Property Line2() As String
        Get
            Return lblQrLine2.Text
        End Get
        Set(ByVal value As String)
            lblQrLine2.Text = value
        End Set
    End Property


    Private Sub frmCustomerQr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Reads the coordinates that MouseUp saves, so the window reopens where it was last left.
        Me.Location = New Point(modMain.Settings.CustomerQrPosX, modMain.Settings.CustomerQrPosY)

        ' For some reason placing the "topmost" property keeps getting lost. Thus, P/Invoke
        Call Win32.SetWindowPos(Me.Handle, Win32.HWND_TOPMOST, 0, 0, 0, 0, 3UI)

        Me.Refresh()
    End Sub

#Region "Form dragging facility"

    Private Const DRAG_START_DISTANCE = 5       ' Moving less than this many pixels is not a drag, it's just a sloppy click
    Private m_intDownPosX As Integer
    Private m_intDownPosY As Integer
    Private m_blnMouseDown As Boolean
    Private m_blnDragging As Boolean

    Private Sub frmCustomerQr_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, qcdQrCode.MouseDown, lblQrLine1.MouseDown, lblQrLine2.MouseDown
        Dim intX As Integer
        Dim intY As Integer

        ' Child controls report e.X and e.Y relative to themselves, so adding the control's Left
        ' and Top puts every sender in form client coordinates; a press at (10,4) on a label at
        ' Left 20, Top 100 becomes (30,104).
        If TypeOf sender Is Form Then
            intX = e.X
            intY = e.Y
        Else
            intX = e.X + DirectCast(sender, Control).Left
            intY = e.Y + DirectCast(sender, Control).Top
        End If

        ' Only the left button arms a drag.
        If (e.Button And MouseButtons.Left) <> 0 Then
            m_intDownPosX = intX
            m_intDownPosY = intY
            m_blnMouseDown = True
        End If
    End Sub

    Private Sub frmCustomerQr_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, qcdQrCode.MouseMove, lblQrLine1.MouseMove, lblQrLine2.MouseMove
        Dim intX As Integer
        Dim intY As Integer

        If TypeOf sender Is Form Then
            intX = e.X
            intY = e.Y
        Else
            intX = e.X + DirectCast(sender, Control).Left
            intY = e.Y + DirectCast(sender, Control).Top
        End If

        If m_blnMouseDown And Not m_blnDragging Then
            ' A drag starts once either axis moves at least DRAG_START_DISTANCE; from (30,104),
            ' moving to (33,109) gives a vertical distance of 5, which starts it.
            If Math.Abs(intX - m_intDownPosX) >= DRAG_START_DISTANCE OrElse Math.Abs(intY - m_intDownPosY) >= DRAG_START_DISTANCE Then
                m_blnDragging = True
            End If
        End If

        If m_blnDragging Then
            ' Shifting the form by the pointer's offset brings the pointer back to the pressed
            ' client point, so the anchor stays unchanged for later moves.
            Me.Location = New Point(Me.Location.X + intX - m_intDownPosX, Me.Location.Y + intY - m_intDownPosY)
        End If
    End Sub

    Private Sub frmCustomerQr_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, qcdQrCode.MouseUp, lblQrLine1.MouseUp, lblQrLine2.MouseUp
        If (e.Button And MouseButtons.Left) <> 0 Then
            m_blnMouseDown = False
            m_blnDragging = False

            ' Runs on every left release, including a plain click with no drag, so the settings
            ' are saved even when nothing moved.
            modMain.Settings.CustomerQrPosX = Me.Location.X
            modMain.Settings.CustomerQrPosY = Me.Location.Y
            modMain.Settings.SaveSettings()
        End If
    End Sub
#End Region
End Class
