' Lets the user edit application settings. On load it fills the printer list, copies values from
' the shared Settings object into controls and member fields, and sets which controls are enabled.
' Printer paper, serial, raw-print and web service values sit in member fields while the form is
' open, change only through child dialogs, and are written back with everything else by
' SaveSettings when OK is pressed. Change handlers recompute the enabled state, so OK is available
' only while the admin password and proxy entries are consistent. Test buttons use the form's
' current, unsaved values.
Imports System.ComponentModel
Imports System.IO.Ports

Public Class frmSettings

    ''' <summary>
    ''' Preview window opened by the Show/Hide button. It is non-Nothing while the form treats the
    ''' window as shown, and the Closing handler releases it.
    ''' </summary>
    Private m_cqCustomerDisplay As frmCustomerQr
    ''' <summary>
    ''' This field and the ones below, through the web service fields, hold pending values. They are
    ''' loaded from Settings in LoadSettings, replaced only when a child dialog returns OK, and
    ''' saved only by SaveSettings, so Cancel discards any change to them.
    ''' </summary>
    Private m_blnPaperManual As Boolean
    Private m_intPaperLeft As Integer
    Private m_intPaperTop As Integer
    Private m_intPaperWidth As Integer
    Private m_strDirectPrintComPort As String
    Private m_intDirectPrintBaudRate As Integer
    Private m_pDirectPrintParity As Parity
    Private m_intDirectPrintDataBits As Integer
    Private m_sbDirectPrintStopBits As StopBits
    Private m_intDirectPrintWidthDots As Integer
    Private m_intDirectPrintCutDots As Integer
    Private m_intRawPrintWidthDots As Integer
    Private m_intRawPrintCutDots As Integer
    Private m_wssWebServiceSource As WebServiceSource
    Private m_strWebServiceCustomURI As String

    ''' <summary>
    ''' PopulatePrinters must run first, because LoadSettings walks the combo's DataSource list to
    ''' select the saved printer. UpdateFormState then works from the values LoadSettings put into
    ''' the controls.
    ''' </summary>
    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulatePrinters()
        LoadSettings()
        UpdateFormState()
    End Sub

    ''' <summary>
    ''' Closes and disposes the QR preview so it does not outlive this form. The field is cleared so
    ''' the same instance is never disposed twice.
    ''' </summary>
    Private Sub frmSettings_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If m_cqCustomerDisplay IsNot Nothing Then
            m_cqCustomerDisplay.Close()
            m_cqCustomerDisplay.Dispose()
            m_cqCustomerDisplay = Nothing
        End If
    End Sub

    Private Sub frmSettings_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Alt+Shift+U to change Web Service URI
        If e.Control AndAlso e.Alt AndAlso e.Shift AndAlso e.KeyCode = Keys.U Then
            ' The dialog edits copies of the two values. The fields change only on OK, and
            ' SaveSettings still has to run before they reach Settings.
            Using dlg As New frmSettingsWebServiceUri
                dlg.WebServiceSource = m_wssWebServiceSource
                dlg.WebServiceCustomURI = m_strWebServiceCustomURI
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    m_wssWebServiceSource = dlg.WebServiceSource
                    m_strWebServiceCustomURI = dlg.WebServiceCustomURI
                End If
            End Using
            ' Marks the key as handled so the keystroke is not passed on to the focused control.
            e.Handled = True
        End If
    End Sub

    Private Sub butAccounts_Click(sender As Object, e As EventArgs) Handles butAccounts.Click
        ' Set the proxy setting values from the control contents
        Settings.UseProxy = cbUseProxy.Checked
        ' These assignments go straight into Settings before the accounts dialog runs, so the
        ' dialog works with the proxy values on screen. Cancel on this form does not undo them.
        Settings.ProxyMethod = cmbProxyMethod.SelectedIndex
        Settings.ProxyHost = txtProxyHost.Text
        Settings.ProxyPort = nudProxyPort.Value

        Using dlg As New frmSettingsAccounts
            dlg.ShowDialog(Me)
            ' The account list may have grown or shrunk in the dialog, so the label is rebuilt.
            ' For example, accounts "alpha" and "beta" give "alpha, beta". Both branches re-check
            ' the form state.
            If Settings.Accounts.Count > 0 Then
                lblUsername.Text = String.Join(", ", (From item As AccountSettings In Settings.Accounts
                                                      Select item.UserName).ToArray)
                UpdateFormState()
            Else
                lblUsername.Text = "Nobody! Please add an account."
                UpdateFormState()
            End If
        End Using
    End Sub

    Private Sub cbPrintingEnable_CheckedChanged(sender As Object, e As EventArgs) Handles cbPrintingEnable.CheckedChanged
        ' The settings button is enabled only for the three device types that have a dialog in
        ' butPrinterSettings_Click, and only while printing is on. Any other device type, or no
        ' selection, leaves it disabled.
        cbPrinter.Enabled = cbPrintingEnable.Checked
        butTestPrint.Enabled = cbPrintingEnable.Checked
        butPrinterSettings.Enabled = cbPrinter.SelectedItem IsNot Nothing AndAlso _
                                     ((TryCast(cbPrinter.SelectedItem, ReceiptPrinter.ReceiptPrinterDeviceWindows) IsNot Nothing) Or _
                                     (TryCast(cbPrinter.SelectedItem, ReceiptPrinter.ReceiptPrinterDeviceDirect) IsNot Nothing) Or _
                                     (TryCast(cbPrinter.SelectedItem, ReceiptPrinter.ReceiptPrinterDeviceRaw) IsNot Nothing)) AndAlso _
                                     cbPrintingEnable.Checked
    End Sub

    Private Sub cbPrinter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbPrinter.SelectedIndexChanged
        ' Same rule as the printing checkbox handler, re-evaluated whenever the selection changes.
        butPrinterSettings.Enabled = cbPrinter.SelectedItem IsNot Nothing AndAlso _
                                     ((TryCast(cbPrinter.SelectedItem, ReceiptPrinter.ReceiptPrinterDeviceWindows) IsNot Nothing) Or _
                                     (TryCast(cbPrinter.SelectedItem, ReceiptPrinter.ReceiptPrinterDeviceDirect) IsNot Nothing) Or _
                                     (TryCast(cbPrinter.SelectedItem, ReceiptPrinter.ReceiptPrinterDeviceRaw) IsNot Nothing)) AndAlso _
                                     cbPrintingEnable.Checked
    End Sub

    Private Sub butTestPrint_Click(sender As Object, e As EventArgs) Handles butTestPrint.Click
        If cbPrinter.SelectedItem Is Nothing Then
            Return
        End If
        Try
            ' Direct and raw devices use the dot widths held in this form's fields, so a width
            ' just changed in their dialog is tested before saving. Other devices report their own
            ' width.
            Dim intPrinterWidthPixels As Integer
            If TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceDirect Then
                intPrinterWidthPixels = m_intDirectPrintWidthDots
            ElseIf TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceRaw Then
                intPrinterWidthPixels = m_intRawPrintWidthDots
            Else
                intPrinterWidthPixels = ReceiptPrinter.GetPrinterWidthPixels(cbPrinter.SelectedItem)
            End If
            ' Renders a sample voucher layout at that width from a sample transaction, then sends
            ' the bitmap by the route matching the device type. Using disposes the bitmap whether
            ' printing succeeds or throws.
            Dim lalLayout As New RennoVelLayout("VoucherEarnV2.xml")
            Using bmp As Bitmap = lalLayout.Render(intPrinterWidthPixels, RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, "My Store Name"))
                If TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceDirect Then
                    ' Serial parameters and cut length come from the pending fields, not from
                    ' Settings.
                    ReceiptPrinter.PrintBitmapDirect(bmp, m_strDirectPrintComPort, m_intDirectPrintBaudRate, m_pDirectPrintParity, m_intDirectPrintDataBits, m_sbDirectPrintStopBits, m_intDirectPrintCutDots)
                ElseIf TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceRaw Then
                    ReceiptPrinter.PrintBitmapRaw(cbPrinter.SelectedItem, bmp, m_intRawPrintCutDots)
                Else
                    ReceiptPrinter.PrintBitmap(cbPrinter.SelectedItem, bmp)
                End If
            End Using
            lblPrintResult.Text = "Success"
        Catch ex As Exception
            ' Any failure in loading the layout, rendering or printing lands here and is shown in
            ' the label instead of being raised.
            lblPrintResult.Text = "Error: " & ex.Message
        End Try
    End Sub

    Private Sub butPrinterSettings_Click(sender As Object, e As EventArgs) Handles butPrinterSettings.Click
        ' Each device type has its own dialog. Values are copied in and copied back only on OK, so
        ' cancelling a dialog keeps the previous pending values. Any other device type does
        ' nothing here.
        If TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceWindows Then
            Using dlg As New frmSettingsPaper
                dlg.Printer = cbPrinter.SelectedItem
                dlg.PaperManual = m_blnPaperManual
                dlg.PaperLeft = m_intPaperLeft
                dlg.PaperTop = m_intPaperTop
                dlg.PaperWidth = m_intPaperWidth
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    ' copy back all values
                    m_blnPaperManual = dlg.PaperManual
                    m_intPaperLeft = dlg.PaperLeft
                    m_intPaperTop = dlg.PaperTop
                    m_intPaperWidth = dlg.PaperWidth
                End If
            End Using
        ElseIf TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceDirect Then
            Using dlg As New frmSettingsDirect
                dlg.ComPort = m_strDirectPrintComPort
                dlg.BaudRate = m_intDirectPrintBaudRate
                dlg.Parity = m_pDirectPrintParity
                dlg.DataBits = m_intDirectPrintDataBits
                dlg.StopBits = m_sbDirectPrintStopBits
                dlg.WidthDots = m_intDirectPrintWidthDots
                dlg.CutDots = m_intDirectPrintCutDots
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    ' copy back all values
                    m_strDirectPrintComPort = dlg.ComPort
                    m_intDirectPrintBaudRate = dlg.BaudRate
                    m_pDirectPrintParity = dlg.Parity
                    m_intDirectPrintDataBits = dlg.DataBits
                    m_sbDirectPrintStopBits = dlg.StopBits
                    m_intDirectPrintWidthDots = dlg.WidthDots
                    m_intDirectPrintCutDots = dlg.CutDots
                End If
            End Using
        ElseIf TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceRaw Then
            Using dlg As New frmSettingsRaw
                dlg.WidthDots = m_intRawPrintWidthDots
                dlg.CutDots = m_intRawPrintCutDots
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    ' copy back all values
                    m_intRawPrintWidthDots = dlg.WidthDots
                    m_intRawPrintCutDots = dlg.CutDots
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all four proxy controls, so the OK state is re-evaluated whenever the
    ''' checkbox, host, port or method changes.
    ''' </summary>
    Private Sub cbUseProxy_CheckedChanged(sender As Object, e As EventArgs) Handles cbUseProxy.CheckedChanged, txtProxyHost.TextChanged, nudProxyPort.ValueChanged, cmbProxyMethod.SelectedIndexChanged
        UpdateFormState()
    End Sub

    Private Sub cbTimeoutMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTimeoutMode.SelectedIndexChanged
        ' The picker matters only for mode index 1; every other mode, including no selection,
        ' disables it.
        dtpTimeout.Enabled = cbTimeoutMode.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Any change to the requirement or to either password box re-checks whether the two boxes
    ''' match.
    ''' </summary>
    Private Sub cbAdminPassRequired_CheckedChanged(sender As Object, e As EventArgs) Handles cbAdminPassRequired.CheckedChanged, txtAdminPassword1.TextChanged, txtAdminPassword2.TextChanged
        UpdateFormState()
    End Sub

    Private Sub butEmailTest_Click(sender As Object, e As EventArgs) Handles butEmailTest.Click
        ' Each required field is checked in turn, and the first empty one stops the test with a
        ' message. Port and SSL are not checked.
        If String.IsNullOrEmpty(txtEmailServer.Text) Then
            MsgBox("E-Mail Server is empty. Please enter your SMTP server address.", MsgBoxStyle.Exclamation, "E-Mail Test")
            Return
        End If
        If String.IsNullOrEmpty(txtEmailUsername.Text) Then
            MsgBox("E-Mail Username is empty. Please enter your SMTP username.", MsgBoxStyle.Exclamation, "E-Mail Test")
            Return
        End If
        If String.IsNullOrEmpty(txtEmailPassword.Text) Then
            MsgBox("E-Mail PAssword is empty. Please enter your SMTP password.", MsgBoxStyle.Exclamation, "E-Mail Test")
            Return
        End If
        If String.IsNullOrEmpty(txtEmailFrom.Text) Then
            MsgBox("E-Mail From is empty. Please enter your ""From:"" address.", MsgBoxStyle.Exclamation, "E-Mail Test")
            Return
        End If
        Try
            ' Uses the values on screen, not saved Settings. The From address is passed as both of
            ' those two arguments. Any exception is turned into a failure message.
            clsEmail.Test(txtEmailServer.Text, nudEmailPort.Value, cbEmailSsl.Checked, txtEmailUsername.Text, txtEmailPassword.Text, txtEmailFrom.Text, txtEmailFrom.Text, "Rennovel POS Application test", "Rennovel POS Application test was successful.")
            MsgBox("E-Mail test succeeded.", MsgBoxStyle.Information, "E-Mail Test")
        Catch ex As Exception
            MsgBox("E-Mail test failed." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "E-Mail Test")
        End Try
    End Sub

    Private Sub butCustQrShowHide_Click(sender As Object, e As EventArgs) Handles butCustQrShowHide.Click
        ' Whether the field is Nothing decides between creating and closing the window, and the
        ' button caption follows it.
        If m_cqCustomerDisplay Is Nothing Then
            m_cqCustomerDisplay = New frmCustomerQr
            ' Fixed test token and text rather than real customer data.
            m_cqCustomerDisplay.Token = "Test"
            m_cqCustomerDisplay.Line1 = "Drag this window on to your"
            m_cqCustomerDisplay.Line2 = "customer-facing screen"
            m_cqCustomerDisplay.Show(Me)
            butCustQrShowHide.Text = "Hide"
        Else
            m_cqCustomerDisplay.Close()
            m_cqCustomerDisplay.Dispose()
            m_cqCustomerDisplay = Nothing
            butCustQrShowHide.Text = "Show"
        End If
    End Sub


    Private Sub butOk_Click(sender As Object, e As EventArgs) Handles butOk.Click
        ' Saving happens before Close. Closing alone, as Cancel does, leaves Settings unchanged
        ' apart from any proxy values the accounts button already set.
        SaveSettings()
        Close()
    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        Close()
    End Sub


    Private Sub LoadSettings()
        If Settings.Accounts.Count > 0 Then
            lblUsername.Text = String.Join(", ", (From item As AccountSettings In Settings.Accounts
                                                  Select item.UserName).ToArray)
        Else
            lblUsername.Text = "Nobody! Please add an account."
        End If

        cbUseProxy.Checked = Settings.UseProxy
        cmbProxyMethod.SelectedIndex = Settings.ProxyMethod
        txtProxyHost.Text = Settings.ProxyHost
        nudProxyPort.Value = Settings.ProxyPort

        cbPrintingEnable.Checked = Settings.PrinterEnable
        ' The saved device is looked up, then matched against the combo's own list by type and
        ' Name rather than by reference. If nothing matches, the combo keeps whatever selection
        ' data binding gave it.
        Dim pPrinter As ReceiptPrinter.ReceiptPrinterDevice = ReceiptPrinter.GetPrinter(Settings.PrinterName, Settings.PrinterType)
        If pPrinter IsNot Nothing Then
            For Each rpd As ReceiptPrinter.ReceiptPrinterDevice In CType(cbPrinter.DataSource, List(Of ReceiptPrinter.ReceiptPrinterDevice))
                If pPrinter.GetType() Is rpd.GetType() AndAlso rpd.Name = pPrinter.Name Then
                    cbPrinter.SelectedItem = rpd
                    Exit For
                End If
            Next
        End If
        m_blnPaperManual = Settings.PrinterPaperManual
        m_intPaperLeft = Settings.PrinterPaperLeft
        m_intPaperTop = Settings.PrinterPaperTop
        m_intPaperWidth = Settings.PrinterPaperWidth
        m_strDirectPrintComPort = Settings.DirectPrintComPort
        m_intDirectPrintBaudRate = Settings.DirectPrintBaudRate
        m_pDirectPrintParity = Settings.DirectPrintParity
        m_intDirectPrintDataBits = Settings.DirectPrintDataBits
        m_sbDirectPrintStopBits = Settings.DirectPrintStopBits
        m_intDirectPrintWidthDots = Settings.DirectPrintWidthDots
        m_intDirectPrintCutDots = Settings.DirectPrintCutDots
        m_intRawPrintWidthDots = Settings.RawPrintWidthDots
        m_intRawPrintCutDots = Settings.RawPrintCutDots

        cbTimeoutMode.SelectedIndex = Settings.OperatorTimeOutMode
        ' The picker shows a time of day: today's date plus the stored seconds. For example, 90
        ' seconds shows as 00:01:30, and SaveSettings reads it back through TimeOfDay.
        dtpTimeout.Value = Date.Now.Date + TimeSpan.FromSeconds(Settings.OperatorTimeOutSeconds)
        cbAdminPassRequired.Checked = Settings.AdministratorPasswordRequired
        If Not String.IsNullOrEmpty(Settings.AdministratorPasswordHash) Then
            ' When a hash exists, both boxes get the same ten-character placeholder instead of a
            ' password. This makes them match for UpdateFormState and lets SaveSettings tell that
            ' they were left untouched.
            txtAdminPassword1.Text = New String(Chr(255), 10)
            txtAdminPassword2.Text = New String(Chr(255), 10)
        End If

        cbCustQrEnable.Checked = Settings.CustomerQrEnable

        txtEmailServer.Text = Settings.EmailServer
        nudEmailPort.Value = Settings.EmailPort
        cbEmailSsl.Checked = Settings.EmailUseSsl
        txtEmailUsername.Text = Settings.EmailUsername
        txtEmailPassword.Text = Settings.EmailPassword
        txtEmailFrom.Text = Settings.EmailFrom

        ' Web service values go only to fields; the Ctrl+Alt+Shift+U dialog is the one place that
        ' edits them.
        m_wssWebServiceSource = Settings.WebServiceSource
        m_strWebServiceCustomURI = Settings.WebServiceCustomURI
    End Sub

    Private Sub SaveSettings()
        ' Set the proxy setting values from the control contents
        Settings.UseProxy = cbUseProxy.Checked
        Settings.ProxyMethod = cmbProxyMethod.SelectedIndex
        Settings.ProxyHost = txtProxyHost.Text
        Settings.ProxyPort = nudProxyPort.Value

        ' The printer is saved as enabled only when one is also selected; otherwise the name and
        ' type are reset. The paper, serial and raw values below are saved in both cases.
        If cbPrintingEnable.Checked AndAlso cbPrinter.SelectedItem IsNot Nothing Then
            Settings.PrinterEnable = True
            Settings.PrinterName = CType(cbPrinter.SelectedItem, ReceiptPrinter.ReceiptPrinterDevice).Name
            ' The TypeOf tests run in order and the first match sets the type. An item that
            ' matches none of them leaves PrinterType as it was.
            If TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceWindowsDefault Then
                Settings.PrinterType = PrinterType.WindowsDefault
            ElseIf TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceWindows Then
                Settings.PrinterType = PrinterType.Windows
            ElseIf TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceOpos Then
                Settings.PrinterType = PrinterType.Opos
            ElseIf TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceDirect Then
                Settings.PrinterType = PrinterType.Direct
            ElseIf TypeOf (cbPrinter.SelectedItem) Is ReceiptPrinter.ReceiptPrinterDeviceRaw Then
                Settings.PrinterType = PrinterType.Raw
            End If
        Else
            Settings.PrinterEnable = False
            Settings.PrinterName = ""
            Settings.PrinterType = PrinterType.WindowsDefault
        End If
        Settings.PrinterPaperManual = m_blnPaperManual
        Settings.PrinterPaperLeft = m_intPaperLeft
        Settings.PrinterPaperTop = m_intPaperTop
        Settings.PrinterPaperWidth = m_intPaperWidth
        Settings.DirectPrintComPort = m_strDirectPrintComPort
        Settings.DirectPrintBaudRate = m_intDirectPrintBaudRate
        Settings.DirectPrintParity = m_pDirectPrintParity
        Settings.DirectPrintDataBits = m_intDirectPrintDataBits
        Settings.DirectPrintStopBits = m_sbDirectPrintStopBits
        Settings.DirectPrintWidthDots = m_intDirectPrintWidthDots
        Settings.DirectPrintCutDots = m_intDirectPrintCutDots
        Settings.RawPrintWidthDots = m_intRawPrintWidthDots
        Settings.RawPrintCutDots = m_intRawPrintCutDots

        Settings.OperatorTimeOutMode = cbTimeoutMode.SelectedIndex
        ' Converts back from the picker's time of day; for example, 00:01:30 gives 90 seconds.
        Settings.OperatorTimeOutSeconds = CInt(dtpTimeout.Value.TimeOfDay.TotalSeconds)
        Settings.AdministratorPasswordRequired = cbAdminPassRequired.Checked
        ' The placeholder left untouched keeps the existing hash. Empty boxes leave no password,
        ' and any other text is hashed and replaces it.
        If txtAdminPassword1.Text <> New String(Chr(255), 10) Then
            ' An emptied box stores an empty hash; any other text stores its SHA256 from Crypto.
            Settings.AdministratorPasswordHash = If(txtAdminPassword1.Text.Length = 0, "", Crypto.SHA256(txtAdminPassword1.Text))
        End If

        Settings.CustomerQrEnable = cbCustQrEnable.Checked

        Settings.EmailServer = txtEmailServer.Text
        Settings.EmailPort = nudEmailPort.Value
        Settings.EmailUseSsl = cbEmailSsl.Checked
        Settings.EmailUsername = txtEmailUsername.Text
        Settings.EmailPassword = txtEmailPassword.Text
        Settings.EmailFrom = txtEmailFrom.Text

        Settings.WebServiceSource = m_wssWebServiceSource
        Settings.WebServiceCustomURI = m_strWebServiceCustomURI

        ' Only this call persists the assembled values through Settings.
        Settings.SaveSettings()
    End Sub

    Private Sub PopulatePrinters()
        ' Binding replaces the list each time it runs, and items are shown by their DisplayName
        ' property.
        cbPrinter.DataSource = ReceiptPrinter.EnumPrinters
        cbPrinter.DisplayMember = "DisplayName"
    End Sub

    Private Sub UpdateFormState()
        ' AndAlso binds tighter than OrElse, so the password part reads as (required and non-empty
        ' and both boxes equal) or not required. Required with "abc" and "abd" disables OK, while
        ' required with both placeholders enables it. A checked proxy with an empty host also
        ' disables OK.
        butOk.Enabled = (cbAdminPassRequired.Checked AndAlso txtAdminPassword1.Text.Length > 0 AndAlso txtAdminPassword1.Text = txtAdminPassword2.Text OrElse Not cbAdminPassRequired.Checked) AndAlso _
                        ((cbUseProxy.Checked AndAlso txtProxyHost.Text.Length > 0) OrElse Not cbUseProxy.Checked)
        ' Inputs follow their checkboxes. Text left in a disabled box remains and is still read by
        ' SaveSettings.
        txtAdminPassword1.Enabled = cbAdminPassRequired.Checked
        txtAdminPassword2.Enabled = cbAdminPassRequired.Checked
        txtProxyHost.Enabled = cbUseProxy.Checked
        nudProxyPort.Enabled = cbUseProxy.Checked
    End Sub

End Class
