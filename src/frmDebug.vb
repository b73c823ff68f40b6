' A debug form that drives the program's voucher delivery paths with fixed sample data: e-mail,
' SMS, receipt printing and on-screen preview. On load it binds to the first configured account
' and subscribes to its BalanceChanged event so the label tracks the balance, then unsubscribes
' when the form closes. Hard-coded orders from GetEarnOrder and GetSpendOrder are turned into
' XmlDocuments for the e-mail templates, or into inline XDocuments for the SMS templates. Printed
' and previewed vouchers instead render a layout from Transaction.SampleTransaction at the
' printer's pixel width. Each e-mail and SMS handler catches exceptions and shows them in a
' message box.
Imports System.Xml

Public Class frmDebug
    ''' <summary>
    ''' Account whose balance the label shows; its StoreName is also passed into every voucher
    ''' render. It is set in Load, so every other member relies on Load having run.
    ''' </summary>
    Dim m_asAccount As AccountSettings

    Private Sub frmDebug_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Relies on Settings.Accounts having an entry at index 0; the form shows only this first
        ' account.
        m_asAccount = Settings.Accounts(0)
        AddHandler m_asAccount.BalanceChanged, AddressOf Account_BalanceChanged
        lblBalance.Text = String.Format("Current balance: {0}", m_asAccount.AccountBalance)
    End Sub

    Private Sub frmDebug_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The account object comes from Settings, so without this it would keep a reference to the
        ' closed form and keep invoking Account_BalanceChanged against it.
        RemoveHandler m_asAccount.BalanceChanged, AddressOf Account_BalanceChanged
    End Sub

    Private Sub butSettings_Click(sender As Object, e As EventArgs) Handles butSettings.Click
        ' ShowDialog does not dispose the form when it closes, so the Using block releases the
        ' settings dialog.
        Using f As New frmSettings
            f.ShowDialog()
        End Using
    End Sub

    Private Sub butViewTemplateFiles_Click(sender As Object, e As EventArgs) Handles butViewTemplateFiles.Click
        MsgBox(String.Join(vbCrLf, TemplateFiles.GetFileNames()))
    End Sub

    Private Sub butSendInvoiceEmail_Click(sender As Object, e As EventArgs) Handles butSendInvoiceEmail.Click
        Try
            ' All four e-mail settings must be non-empty. If any one is missing, control falls
            ' through to the warning below; a completed send returns before reaching it.
            If Not String.IsNullOrEmpty(Settings.EmailServer) Then
                If Not String.IsNullOrEmpty(Settings.EmailUsername) Then
                    If Not String.IsNullOrEmpty(Settings.EmailPassword) Then
                        If Not String.IsNullOrEmpty(Settings.EmailFrom) Then

                            ' The invoice e-mail is built from the same spend order and XML as the
                            ' spend e-mail; only the template differs.
                            Dim email As New clsEmail("EmailSpendPointsInvoice.xslt")
                            email.SetDataSource(CompileXmlSpendVoucher(GetSpendOrder))
                            email.Send(txtEmail.Text)
                            Return
                        End If
                    End If
                End If
            End If
            ' Reached only when at least one e-mail setting is empty.
            MsgBox("E-mail settings not set.", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            ' Shows the exception type and message, e.g. "Error: InvalidOperationException: ..."
            ' instead of letting the click handler throw.
            MsgBox("Error: " & ex.GetType.Name & ": " & ex.Message)
        End Try
    End Sub

    Private Sub butSendEarnEmail_Click(sender As Object, e As EventArgs) Handles butSendEarnEmail.Click
        Try
            If Not String.IsNullOrEmpty(Settings.EmailServer) Then
                If Not String.IsNullOrEmpty(Settings.EmailUsername) Then
                    If Not String.IsNullOrEmpty(Settings.EmailPassword) Then
                        If Not String.IsNullOrEmpty(Settings.EmailFrom) Then

                            ' The earn e-mail uses the earn XML, which has no PointsSpent element.
                            Dim email As New clsEmail("EmailEarnPoints.xslt")
                            email.SetDataSource(CompileXmlEarnVoucher(GetEarnOrder))
                            email.Send(txtEmail.Text)
                            Return
                        End If
                    End If
                End If
            End If
            MsgBox("E-mail settings not set.", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            MsgBox("Error: " & ex.GetType.Name & ": " & ex.Message)
        End Try
    End Sub

    Private Sub butSendSpendEmail_Click(sender As Object, e As EventArgs) Handles butSendSpendEmail.Click
        Try
            If Not String.IsNullOrEmpty(Settings.EmailServer) Then
                If Not String.IsNullOrEmpty(Settings.EmailUsername) Then
                    If Not String.IsNullOrEmpty(Settings.EmailPassword) Then
                        If Not String.IsNullOrEmpty(Settings.EmailFrom) Then

                            Dim email As New clsEmail("EmailSpendPoints.xslt")
                            email.SetDataSource(CompileXmlSpendVoucher(GetSpendOrder))
                            email.Send(txtEmail.Text)
                            Return
                        End If
                    End If
                End If
            End If
            MsgBox("E-mail settings not set.", MsgBoxStyle.Exclamation)
        Catch ex As Exception
            MsgBox("Error: " & ex.GetType.Name & ": " & ex.Message)
        End Try
    End Sub

    Private Sub butSendEarnText_Click(sender As Object, e As EventArgs) Handles butSendEarnText.Click
        Try
            ' The SMS paths check no settings first. Any failure from link shortening, template
            ' formatting or the gateway surfaces in this catch.
            SendEarnSms(txtMobile.Text, GetEarnOrder)
        Catch ex As Exception
            MsgBox("Error: " & ex.GetType.Name & ": " & ex.Message)
        End Try
    End Sub

    Private Sub butSendSpendText_Click(sender As Object, e As EventArgs) Handles butSendSpendText.Click
        Try
            SendSpendSms(txtMobile.Text, GetSpendOrder)
        Catch ex As Exception
            MsgBox("Error: " & ex.GetType.Name & ": " & ex.Message)
        End Try
    End Sub

    Private Sub butPrintEarnVoucherV2_Click(sender As Object, e As EventArgs) Handles butPrintEarnVoucherV2.Click
        PrintEarnVoucherV2()
    End Sub

    Private Sub butPrintSpendVoucherV2_Click(sender As Object, e As EventArgs) Handles butPrintSpendVoucherV2.Click
        PrintSpendVoucherV2()
    End Sub

    Private Sub butViewEarnVoucherV2_Click(sender As Object, e As EventArgs) Handles butViewEarnVoucherV2.Click
        ' Only the earn preview turns on DebugView; the spend preview below renders without it.
        Dim lyaEarn As New RennoVelLayout("VoucherEarnV2.xml")
        lyaEarn.DebugView = True

        Using f As New frmDebugImage
            ' The bitmap is rendered at the configured printer's width, so the preview matches
            ' what PrintEarnVoucherV2 would send to the printer.
            f.VoucherBitmap = lyaEarn.Render(GetPrintWidth, RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, m_asAccount.StoreName))
            f.ShowDialog(Me)
        End Using
    End Sub
    Private Sub butViewSpendVoucherV2_Click(sender As Object, e As EventArgs) Handles butViewSpendVoucherV2.Click
        Dim lyaSpend As New RennoVelLayout("VoucherSpendV2.xml")
        Using f As New frmDebugImage
            f.VoucherBitmap = lyaSpend.Render(GetPrintWidth, RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, m_asAccount.StoreName))
            f.ShowDialog(Me)
        End Using
    End Sub
    Private Sub Account_BalanceChanged(decNewBalance As Decimal)
        ' BalanceChanged may be raised off the UI thread, so BeginInvoke queues the label update on
        ' the form's thread without blocking the caller. Both branches read AccountBalance when
        ' they run rather than using decNewBalance.
        If InvokeRequired Then
            BeginInvoke(Sub()
                            lblBalance.Text = String.Format("Current balance: {0}", m_asAccount.AccountBalance)
                        End Sub)
        Else
            lblBalance.Text = String.Format("Current balance: {0}", m_asAccount.AccountBalance)
        End If
    End Sub

    ''' <summary>
    ''' Fixed earn order: id 1, amount "1.00" as text, 1 point earned. The token text marks it as
    ''' not to be honored.
    ''' </summary>
    Private Function GetEarnOrder() As MerchantOrdersOrderResponse
        Dim moorOrder As New MerchantOrdersOrderResponse
        moorOrder.id = 1
        moorOrder.token = "Debug token do not honor."
        moorOrder.amount = "1.00"
        moorOrder.points_earned = 1
        Return moorOrder
    End Function

    ''' <summary>
    ''' The spend order sets customer_paid (100) and customer_earned (1) rather than points_earned.
    ''' </summary>
    Private Function GetSpendOrder() As MerchantOrdersOrderResponse
        Dim moorOrder As New MerchantOrdersOrderResponse
        moorOrder.id = 1
        moorOrder.token = "Debug token do not honor."
        moorOrder.amount = "1.00"
        moorOrder.customer_paid = 100
        moorOrder.customer_earned = 1
        Return moorOrder
    End Function


    Private Sub SendEarnSms(strMobileNumber As String, moorOrder As MerchantOrdersOrderResponse)
        ' The token fills the {0} placeholder of SMS_LANDING_PAGE, and BitLy shortens the result
        ' before it is placed in the message.
        Dim strLink As String = String.Format(SMS_LANDING_PAGE, moorOrder.token)
        strLink = BitLy.Shrink(strLink)
        ' PointsSpent comes from customer_paid, which GetEarnOrder never sets, so the element
        ' holds that field's default value.
        Dim strSMS As String = SmsFormat.GetSms("SmsEarnPoints.xslt",
        New XDocument(New XElement("Voucher",
                            New XElement("Token", moorOrder.token),
                            New XElement("MoneySpent", moorOrder.amount),
                            New XElement("PointsEarned", moorOrder.points_earned),
                            New XElement("PointsSpent", moorOrder.customer_paid),
                            New XElement("Link", strLink))))

        ' Trim removes leading and trailing whitespace left by the XSLT output before sending.
        SmsGateway.Send(strMobileNumber, strSMS.Trim)
    End Sub

    Private Sub SendSpendSms(strMobileNumber As String, moorOrder As MerchantOrdersOrderResponse)
        Dim strLink As String = String.Format(SMS_LANDING_PAGE, moorOrder.token)
        strLink = BitLy.Shrink(strLink)

        ' PointsEarned comes from customer_earned here, whereas the earn SMS uses points_earned.
        Dim strSMS As String = SmsFormat.GetSms("SmsSpendPoints.xslt",
        New XDocument(New XElement("Voucher",
                            New XElement("Token", moorOrder.token),
                            New XElement("MoneySpent", moorOrder.amount),
                            New XElement("PointsEarned", moorOrder.customer_earned),
                            New XElement("PointsSpent", moorOrder.customer_paid),
                            New XElement("Link", strLink))))

        SmsGateway.Send(strMobileNumber, strSMS.Trim)
    End Sub

    ''' <summary>
    ''' Looks up the configured printer and returns its width in pixels for the render calls.
    ''' </summary>
    Private Function GetPrintWidth() As Integer
        Dim rpdPrinter As ReceiptPrinter.ReceiptPrinterDevice = ReceiptPrinter.GetPrinter(Settings.PrinterName, Settings.PrinterType)
        Return ReceiptPrinter.GetPrinterWidthPixels(rpdPrinter)
    End Function

    Public Sub PrintEarnVoucherV2()
        Dim rpdPrinter As ReceiptPrinter.ReceiptPrinterDevice = ReceiptPrinter.GetPrinter(Settings.PrinterName, Settings.PrinterType)
        ' With no printer found, the method does nothing and shows no message.
        If rpdPrinter IsNot Nothing Then
            Dim lyaEarn As New RennoVelLayout("VoucherEarnV2.xml")
            ' The Using block disposes the rendered bitmap once PrintBitmap returns.
            Using bmpVoucher As Bitmap = lyaEarn.Render(ReceiptPrinter.GetPrinterWidthPixels(rpdPrinter), RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, m_asAccount.StoreName))
                ReceiptPrinter.PrintBitmap(rpdPrinter, bmpVoucher)
            End Using
        End If
    End Sub

    Public Sub PrintSpendVoucherV2()
        Dim rpdPrinter As ReceiptPrinter.ReceiptPrinterDevice = ReceiptPrinter.GetPrinter(Settings.PrinterName, Settings.PrinterType)
        If rpdPrinter IsNot Nothing Then
            Dim lyaSpend As New RennoVelLayout("VoucherSpendV2.xml")
            Using bmpVoucher As Bitmap = lyaSpend.Render(ReceiptPrinter.GetPrinterWidthPixels(rpdPrinter), RennoVelLayout.GetDataFromTransaction(Transaction.SampleTransaction, m_asAccount.StoreName))
                ReceiptPrinter.PrintBitmap(rpdPrinter, bmpVoucher)
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Appends &lt;strTag&gt;strValue&lt;/strTag&gt; under xeParent. Because the value goes through
    ''' CreateTextNode, characters such as &amp; are escaped when the document is written.
    ''' </summary>
    Private Sub AddXmlEntry(xdDocument As XmlDocument, xeParent As XmlElement, strTag As String, strValue As String)
        Dim xeItem As XmlElement = xdDocument.CreateElement(strTag)
        xeItem.AppendChild(xdDocument.CreateTextNode(strValue))
        xeParent.AppendChild(xeItem)
    End Sub
    ''' <summary>
    ''' Builds the spend voucher with elements in this order: OrderID, Token, MoneySpent,
    ''' PointsSpent, PointsEarned. For GetSpendOrder the values are 1, the debug token, 1.00, 100
    ''' and 1.
    ''' </summary>
    Private Function CompileXmlSpendVoucher(moorOrder As MerchantOrdersOrderResponse) As XmlDocument
        Dim xdDocument As New XmlDocument
        Dim xeVoucher As XmlElement = xdDocument.CreateElement("Voucher")
        AddXmlEntry(xdDocument, xeVoucher, "OrderID", moorOrder.id.ToString)
        AddXmlEntry(xdDocument, xeVoucher, "Token", moorOrder.token)
        AddXmlEntry(xdDocument, xeVoucher, "MoneySpent", moorOrder.amount)
        AddXmlEntry(xdDocument, xeVoucher, "PointsSpent", moorOrder.customer_paid.ToString)
        AddXmlEntry(xdDocument, xeVoucher, "PointsEarned", moorOrder.customer_earned)
        ' The root is created detached and becomes the DocumentElement only here, after its
        ' children are filled in.
        xdDocument.AppendChild(xeVoucher)
        Return xdDocument
    End Function
    ''' <summary>
    ''' Same shape as the spend voucher, but without PointsSpent, and PointsEarned comes from
    ''' points_earned.
    ''' </summary>
    Private Function CompileXmlEarnVoucher(moorOrder As MerchantOrdersOrderResponse) As XmlDocument
        Dim xdDocument As New XmlDocument
        Dim xeVoucher As XmlElement = xdDocument.CreateElement("Voucher")
        AddXmlEntry(xdDocument, xeVoucher, "OrderID", moorOrder.id.ToString)
        AddXmlEntry(xdDocument, xeVoucher, "Token", moorOrder.token)
        AddXmlEntry(xdDocument, xeVoucher, "MoneySpent", moorOrder.amount)
        AddXmlEntry(xdDocument, xeVoucher, "PointsEarned", moorOrder.points_earned.ToString)
        xdDocument.AppendChild(xeVoucher)
        Return xdDocument
    End Function
End Class
