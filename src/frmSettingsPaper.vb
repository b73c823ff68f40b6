''' <summary>
''' Lets the user choose automatic or manual paper geometry for a receipt printer, and exposes that
''' choice and the left, top and width spinners as properties for the caller to read and write.
''' Assigning Printer enables the Load button, which copies that device's print area into the
''' spinners. Manual mode enables the spinners. Test Print renders a sample transaction voucher for
''' the printer named in Settings and prints it. Its width is the printer's pixel width in automatic
''' mode, or the width spinner otherwise.
''' </summary>
Public Class frmSettingsPaper
    Private m_rpdwDevice As ReceiptPrinter.ReceiptPrinterDeviceWindows
    Public Property Printer() As ReceiptPrinter.ReceiptPrinterDeviceWindows
        Get
            Return m_rpdwDevice
        End Get
        Set(ByVal value As ReceiptPrinter.ReceiptPrinterDeviceWindows)
            m_rpdwDevice = value
            ' Load reads from this device, so the button stays disabled until one is assigned, and
            ' assigning Nothing disables it again.
            butLoad.Enabled = (m_rpdwDevice IsNot Nothing)
        End Set
    End Property
    Public Property PaperManual() As Boolean
        Get
            Return rbManual.Checked
        End Get
        Set(ByVal value As Boolean)
            rbManual.Checked = value
            ' Both buttons are set so the pair always matches the value, whichever one was checked
            ' before.
            rbAutomatic.Checked = Not value
        End Set
    End Property
    Public Property PaperLeft() As Integer
        Get
            ' CInt rounds the decimal spinner value to the nearest integer, with halves going to
            ' even, so 12.5 becomes 12.
            Return CInt(nudLeft.Value)
        End Get
        Set(ByVal value As Integer)
            ' A value outside the spinner's Minimum to Maximum range makes NumericUpDown throw.
            nudLeft.Value = value
        End Set
    End Property
    Public Property PaperTop() As Integer
        Get
            Return CInt(nudTop.Value)
        End Get
        Set(ByVal value As Integer)
            nudTop.Value = value
        End Set
    End Property
    Public Property PaperWidth() As Integer
        Get
            Return CInt(nudWidth.Value)
        End Get
        Set(ByVal value As Integer)
            nudWidth.Value = value
        End Set
    End Property
    Private Sub rbManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbManual.CheckedChanged
        ' CheckedChanged fires on both checking and unchecking, so this one handler covers
        ' switching to either mode.
        nudLeft.Enabled = rbManual.Checked
        nudTop.Enabled = rbManual.Checked
        nudWidth.Enabled = rbManual.Checked
    End Sub

    Private Sub butLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLoad.Click
        Dim rct As RectangleF = ReceiptPrinter.GetPrintArea(m_rpdwDevice)
        nudLeft.Value = rct.X
        nudTop.Value = rct.Y
        nudWidth.Value = rct.Width
    End Sub

    Private Sub butTestPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butTestPrint.Click
        Try
            ' The printer comes from Settings, not the Printer property, so a test print works
            ' even when no device has been assigned.
            Dim rpdDevice As ReceiptPrinter.ReceiptPrinterDevice = ReceiptPrinter.GetPrinter(Settings.PrinterName, Settings.PrinterType)
            ' If no printer is found, nothing is printed and no message is shown.
            If rpdDevice IsNot Nothing Then
                Dim llLayout As RennoVelLayout = New RennoVelLayout("VoucherEarnV2.xml")
                If rbAutomatic.Checked Then
                    Using bmpRcpt As Bitmap = llLayout.Render(ReceiptPrinter.GetPrinterWidthPixels(rpdDevice), RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, "My Store Name"))
                        ReceiptPrinter.PrintBitmap(rpdDevice, bmpRcpt)
                    End Using
                Else
                    Using bmpRcpt As Bitmap = llLayout.Render(CSng(nudWidth.Value), RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, "My Store Name"))
                        ReceiptPrinter.PrintBitmap(rpdDevice, bmpRcpt)
                    End Using
                End If
            End If
        Catch ex As Exception
            ' Any failure while loading the layout, rendering or printing is shown to the user
            ' here instead of propagating.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Test Print")
        End Try

    End Sub
End Class
