''' <summary>
''' Shows each saved account as a square tile and closes with the tile the user clicked. Load builds
''' one AccountControl per entry in Settings.Accounts. AddAccount sizes each tile and hooks its
''' Click to OnAccountClick, which stores the tile's account for the Account property and sets
''' DialogResult to OK. Cancel sets DialogResult to Cancel and leaves Account as Nothing. Closing
''' unhooks the tiles. Each tile paints itself as a rounded button whose fill changes while the left
''' button is held, with the username centred on it.
''' </summary>
Public Class frmAccountSelect

    ''' <summary>
    ''' Stays Nothing unless a tile was clicked, so after Cancel it holds no account.
    ''' </summary>
    Public ReadOnly Property Account As AccountSettings
        Get
            Return m_asAccount
        End Get
    End Property
    Private m_asAccount As AccountSettings

    Private Sub frmAccountSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Tiles follow the order of Settings.Accounts; an empty list leaves the container with no
        ' tiles.
        For Each asAccount In Settings.Accounts

            AddAccount(New AccountControl(asAccount))

        Next

    End Sub

    Private Sub frmAccountSelect_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Undoes the AddHandler from AddAccount; the loop variable is typed AccountControl, so
        ' every child of flpAccounts is expected to be a tile.
        For Each acControl As AccountControl In flpAccounts.Controls

            Try
                ' Any exception here is ignored so the remaining tiles are still unhooked.
                RemoveHandler acControl.Click, AddressOf OnAccountClick
            Catch
            End Try

        Next

    End Sub

    Private Sub OnAccountClick(sender As Object, e As EventArgs)

        ' The cast holds because OnAccountClick is attached only to AccountControl instances in
        ' AddAccount.
        Dim acControl As AccountControl = DirectCast(sender, AccountControl)

        m_asAccount = acControl.Account

        ' Setting DialogResult on a modal form closes it, so one click both chooses the account
        ' and dismisses the dialog.
        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub abCancel_Click(sender As Object, e As EventArgs) Handles abCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub AddAccount(acControl As AccountControl)

        ' Room for a vertical scroll bar is reserved whether or not one is showing; e.g. width
        ' 400, scroll bar 17 and padding 3 + 3 give 377.
        Dim intWidth As Integer = flpAccounts.Width - SystemInformation.VerticalScrollBarWidth - flpAccounts.Padding.Right - flpAccounts.Padding.Left

        ' Half the usable width less the tile's own margins, so two tiles fit per row; 377 / 2 =
        ' 188.5 floors to 188, and margins 3 + 3 leave 182.
        acControl.Width = Math.Floor(intWidth / 2) - acControl.Margin.Left - acControl.Margin.Right
        ' Tiles are square.
        acControl.Height = acControl.Width

        AddHandler acControl.Click, AddressOf OnAccountClick

        flpAccounts.Controls.Add(acControl)

    End Sub

    ''' <summary>
    ''' Holds one account, fixed at construction, and draws it as a rounded button; only this form
    ''' creates these tiles.
    ''' </summary>
    <ComponentModel.DefaultEvent("Click")> _
    Private Class AccountControl
        Inherits Control

        Public ReadOnly Property Account As AccountSettings

        ' RADIUS
        Private Const BORDER_RADIUS As Single = 10.0

        ''' <summary>
        ''' Each color setter stores the value and calls Invalidate, so the tile repaints with the
        ''' new color.
        ''' </summary>
        <ComponentModel.DefaultValue(GetType(Drawing.Color), "White")> _
        Public Property ButtonTextColor As Drawing.Color
            Get
                Return m_cButtonTextColor
            End Get
            Set(value As Drawing.Color)
                m_cButtonTextColor = value
                Invalidate()
            End Set
        End Property
        <ComponentModel.DefaultValue(GetType(Drawing.Color), "0xFF222222")> _
        Public Property ButtonBackColor As Drawing.Color
            Get
                Return m_cButtonBackColor
            End Get
            Set(value As Drawing.Color)
                m_cButtonBackColor = value
                Invalidate()
            End Set
        End Property
        <ComponentModel.DefaultValue(GetType(Drawing.Color), "0xFF3A8987")> _
        Public Property ButtonActiveColor As Drawing.Color
            Get
                Return m_cButtonActiveColor
            End Get
            Set(value As Drawing.Color)
                m_cButtonActiveColor = value
                Invalidate()
            End Set
        End Property

        Private m_cButtonBackColor As Drawing.Color = Drawing.Color.FromArgb(&HFF222222)
        Private m_cButtonTextColor As Drawing.Color = Drawing.Color.White
        Private m_cButtonActiveColor As Drawing.Color = Drawing.Color.FromArgb(&HFF3A8987)

        ''' <summary>
        ''' True from a left-button press until its release; OnPaint reads it to pick the active
        ''' fill.
        ''' </summary>
        Private m_blnMouseDown As Boolean

        Public Sub New(asAccount As AccountSettings)

            _Account = asAccount

        End Sub

        Protected Overrides Sub OnMouseDown(e As Windows.Forms.MouseEventArgs)

            MyBase.OnMouseDown(e)

            ' A bitwise test, so a left press is detected even if other buttons are down too.
            If (e.Button And MouseButtons.Left) = MouseButtons.Left Then

                m_blnMouseDown = True

                Invalidate()

            End If

        End Sub

        Protected Overrides Sub OnMouseUp(e As Windows.Forms.MouseEventArgs)

            If (e.Button And MouseButtons.Left) = MouseButtons.Left Then

                ' Clearing the flag and invalidating returns the tile to ButtonBackColor on the
                ' next paint.
                m_blnMouseDown = False

                Invalidate()

            End If

            MyBase.OnMouseUp(e)

        End Sub

        Protected Overrides Sub OnPaintBackground(pevent As System.Windows.Forms.PaintEventArgs)

            MyBase.OnPaintBackground(pevent)

        End Sub

        Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)

            ' The whole client area is cleared first, so the corners outside the rounded path show
            ' BackColor.
            e.Graphics.Clear(BackColor)

            e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
            ' SmoothingMode anti-aliases the curved edges of the corner arcs.
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            If m_blnMouseDown Then
                DrawFill(e.Graphics, m_cButtonActiveColor)
            Else
                DrawFill(e.Graphics, m_cButtonBackColor)
            End If

            e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            ' A new font is created for every paint and disposed by the Using block.
            Using fFont As New Drawing.Font(Drawing.FontFamily.GenericSansSerif, 12, Drawing.FontStyle.Bold)

                DrawText(e.Graphics, Account.UserName, m_cButtonTextColor, fFont)

            End Using

        End Sub

        ''' <summary>
        ''' Traces the outline clockwise, with each corner arc centred BORDER_RADIUS in from both
        ''' edges and straight lines between arcs. For a 100-wide tile, the top-left arc ends at
        ''' (10,0), the top-right starts at (90,0), and the line joins them.
        ''' </summary>
        Private Sub DrawFill(gCanvas As Drawing.Graphics, cColor As Drawing.Color)

            ' Calculate corners
            Dim arTopLeft As ArcResult = CalculateArc(BORDER_RADIUS, BORDER_RADIUS, BORDER_RADIUS, 180, 90)
            Dim arTopRight As ArcResult = CalculateArc(ClientSize.Width - BORDER_RADIUS, BORDER_RADIUS, BORDER_RADIUS, -90, 90)
            Dim arBottomRight As ArcResult = CalculateArc(ClientSize.Width - BORDER_RADIUS, ClientSize.Height - BORDER_RADIUS, BORDER_RADIUS, 0, 90)
            Dim arBottomLeft As ArcResult = CalculateArc(BORDER_RADIUS, ClientSize.Height - BORDER_RADIUS, BORDER_RADIUS, 90, 90)

            Dim gpOutside As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)

            arTopLeft.Add(gpOutside)
            gpOutside.AddLine(arTopLeft.EndPoint, arTopRight.StartPoint)

            arTopRight.Add(gpOutside)
            gpOutside.AddLine(arTopRight.EndPoint, arBottomRight.StartPoint)

            arBottomRight.Add(gpOutside)
            gpOutside.AddLine(arBottomRight.EndPoint, arBottomLeft.StartPoint)

            arBottomLeft.Add(gpOutside)
            gpOutside.AddLine(arBottomLeft.EndPoint, arTopLeft.StartPoint)

            ' CloseFigure joins the end of the last line to the start of the first arc, so the
            ' fill area is sealed.
            gpOutside.CloseFigure()

            ' Draw button
            Using sbColor As New Drawing.SolidBrush(cColor)

                gCanvas.FillPath(sbColor, gpOutside)

            End Using
            ' The path is disposed by hand once the fill is done.
            gpOutside.Dispose()

        End Sub

        Private Sub DrawText(gCanvas As Drawing.Graphics, strText As String, cColor As Drawing.Color, fFont As Drawing.Font)

            ' The text box is inset by BORDER_RADIUS on each side.
            Dim rcBounds As New RectangleF(BORDER_RADIUS, BORDER_RADIUS, ClientSize.Width - BORDER_RADIUS * 2, ClientSize.Height - BORDER_RADIUS * 2)

            Using sbColor As New Drawing.SolidBrush(cColor)

                Using sfFormat As New Drawing.StringFormat

                    ' Centred on both axes; DrawString wraps a long name within the box.
                    sfFormat.Alignment = Drawing.StringAlignment.Center
                    sfFormat.LineAlignment = Drawing.StringAlignment.Center

                    gCanvas.DrawString(strText, fFont, sbColor, rcBounds, sfFormat)

                End Using

            End Using

        End Sub

    End Class

End Class
