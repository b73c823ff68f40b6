Imports System.Threading
Imports System.Xml

Public Class frmTender

    Private m_decTenderAmount As Decimal
    Private m_blnTenderAmountSpecified As Boolean
    Private m_cqCustomerDisplay As frmCustomerQr

    ''' <summary>
    ''' WithEvents lets the Process and Complete handlers below attach to this instance.
    ''' </summary>
    Private WithEvents m_toTender As TenderOperations

    Public Property TenderMode As TenderModeEnum

    Public Property Account As AccountSettings

    ''' <summary>
    ''' A client size of 410 x 549 fits one 386 x 525 panel with a 12-pixel margin on each side: 12
    ''' + 386 + 12 = 410 and 12 + 525 + 12 = 549. This trims the wide designer layout.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ClientSize = New Size(410, 549)
        ' A separate flag is kept because a Decimal cannot be left unset. Without it an amount of
        ' zero could not be told apart from no amount.
        m_blnTenderAmountSpecified = False

    End Sub

    Public Sub New(decTenderAmount As Decimal)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ClientSize = New Size(410, 549)
        m_decTenderAmount = decTenderAmount
        m_blnTenderAmountSpecified = True
    End Sub

    Private Sub frmTender_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The earn colour matches the designer default. abQuery1 is recoloured only in earn mode.
        If (TenderMode = TenderModeEnum.EarnPoints) Then
            BackColor = Color.FromArgb(COLOR_EARN_POINTS)
            abQuery1.BackColor = Color.FromArgb(COLOR_EARN_POINTS)
        Else
            BackColor = Color.FromArgb(COLOR_SPEND_POINTS)
        End If

        ' The designer lays the panels out side by side at x = 12, 404, 796, 1188 and 1580. Here
        ' they are stacked at one point, and the Show* procedures choose which one is visible.
        pnlTender.Location = New Point(12, 12)
        pnlComms.Location = New Point(12, 12)
        pnlQuery.Location = New Point(12, 12)
        pnlQr.Location = New Point(12, 12)
        pnlComplete.Location = New Point(12, 12)

        ' Create tender module
        If m_blnTenderAmountSpecified Then
            ' The module is created here rather than in New. TenderMode and Account are properties
            ' the caller sets after construction, and Load runs only once the form is shown.
            m_toTender = New TenderOperations(Me, TenderMode, Account, m_decTenderAmount)
        Else
            m_toTender = New TenderOperations(Me, TenderMode, Account)
        End If

        ' Start!
        m_toTender.Begin()

    End Sub

    ''' <summary>
    ''' Disposing the module aborts and joins the worker before the form is torn down.
    ''' </summary>
    Private Sub frmTender_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        'This closes the tender module when the form is closing
        If (m_toTender IsNot Nothing) Then
            m_toTender.Dispose()
            m_toTender = Nothing
        End If

        'This closes all the open customer displays when the form is closing
        If Not m_cqCustomerDisplay Is Nothing Then
            m_cqCustomerDisplay.Close()
            m_cqCustomerDisplay.Dispose()
            m_cqCustomerDisplay = Nothing
        End If

    End Sub

#Region "Tender operations (thread)"

    ''' <summary>
    ''' This handler runs on the worker thread, not the UI thread. Everything it calls must reach
    ''' the form through m_toTender and never touch controls directly.
    ''' </summary>
    Private Sub m_toTender_Process(tmeTenderMode As TenderModeEnum, decAmount As Decimal, blnAmountSpecified As Boolean) Handles m_toTender.Process

        'This is a link to the earn and spend procedures
        Select Case tmeTenderMode
            Case TenderModeEnum.EarnPoints
                ProcessEarnPoints(decAmount, blnAmountSpecified)

            Case TenderModeEnum.SpendPoints
                ProcessSpendPoints(decAmount, blnAmountSpecified)
        End Select

    End Sub

    ''' <summary>
    ''' Complete is raised through BeginInvoke, so this runs on the UI thread. Close then raises
    ''' FormClosing, which disposes the tender module.
    ''' </summary>
    Private Sub m_toTender_Complete() Handles m_toTender.Complete

        'This is the sub that your tender operations thread calls to close the form.
        Close()

    End Sub

    ''' <summary>
    ''' Runs on the worker. The steps are: amount entry, balance check, confirmation if the balance
    ''' is short, order creation, then the QR screen until the operator aborts or closes. Every
    ''' Return ends the flow and closes the form.
    ''' </summary>
    Private Sub ProcessEarnPoints(decAmount As Decimal, blnAmountSpecified As Boolean)
        'This is the procedure that contains all the operations for the earn points

        Dim blnBalance As Boolean
        Dim blnQueryResult As Boolean
        Dim strError As String
        Dim moorVoucher As MerchantOrdersOrderResponse
        Dim qrQrResult As TenderOperations.QrResult

        Dim blnEmail As Boolean
        Dim strCustomerEmail As String
        Dim strCustomerMobile As String

        'Any operations that require a form on the main thread can be done with the TenderOperations instance
        If (blnAmountSpecified = False) Then
            Try
                ' EnterAmount throws when the operator presses Cancel. Returning here closes the
                ' form without creating an order.
                decAmount = m_toTender.EnterAmount("Enter the amount of money spent")
            Catch ex As Exception
                Return
            End Try
        End If

        'Retrieve and check the Rennovel account balance
        Do
            ' The loop ends only on success or when the operator picks Cancel. strError carries
            ' the message of the last failure into the prompt.
            Try
                blnBalance = m_toTender.CheckBalance(decAmount)
                Exit Do
            Catch ex As Exception
                strError = ex.Message
            End Try
            blnQueryResult = m_toTender.AskQuestion("Error checking blanace.", "There was an error checking store balance." & vbNewLine & vbNewLine & strError, "Retry", "Cancel")
            If Not (blnQueryResult) Then
                Return
            End If
        Loop

        'If the account is not active, the user can continue as the transaction will be charged via credit card
        If Not (blnBalance) Then
            blnQueryResult = m_toTender.AskQuestion("Insufficient credit.", "Your Rennovel business account does not currently have " & _
                                                "enough points available. By pressing 'Yes', Rennovel will charge your linked " & _
                                                "credit card for the balance of the points to complete this transaction." & vbNewLine & vbNewLine & _
                                                "Please top up your Rennovel account with points for future transactions.", "Yes", "No")
            If Not (blnQueryResult) Then
                Return
            End If
        End If

        'The money spent is entered by the user into the server to generate a new order
        Do
            Try
                moorVoucher = m_toTender.GenerateVoucher(decAmount)
                Exit Do
            Catch ex As Exception
                strError = ex.Message
            End Try
            blnQueryResult = m_toTender.AskQuestion("Error downloading voucher.", "There was an error communicating with Rennovel." & vbNewLine & vbNewLine & strError, "Retry", "Cancel")
            If Not (blnQueryResult) Then
                Return
            End If
        Loop

        'The barcode that is generated to scan is the token and the amounts are used in the generation of the images on the form once they have been retrieved from the server
        Dim strBarcode As String
        ' This holds the first caption line shown under the code, not the QR data; the QR shows
        ' moorVoucher.token. "C2" formats with the current culture, so 12.5 becomes "$12.50" under
        ' en-US.
        strBarcode = "Amount spent : " & decAmount.ToString("C2")

        Dim strPointsEarned As String
        If (moorVoucher.points_earned.ToString = "1") Then
            strPointsEarned = "Points Earned : " & moorVoucher.points_earned.ToString & " point"
        Else
            strPointsEarned = "Points Earned : " & moorVoucher.points_earned.ToString & " points"
        End If

        'If the customer QR is on, it will show the qr on the second screen
        If (Settings.CustomerQrEnable) Then
            m_toTender.ShowCustomerQR(moorVoucher.token, strBarcode, strPointsEarned)
        End If

        'Determine whether email is enabled
        blnEmail = (Not String.IsNullOrEmpty(Settings.EmailServer) AndAlso Not String.IsNullOrEmpty(Settings.EmailUsername) AndAlso Not String.IsNullOrEmpty(Settings.EmailPassword) AndAlso Not String.IsNullOrEmpty(Settings.EmailFrom))

        'Show the generated code on the form for the operator to check for points earned
        Do
            'Show a generated code on the form, with various buttons for the operator depending on the settings of the form
            qrQrResult = m_toTender.ShowOperatorQR(moorVoucher.token, strBarcode, strPointsEarned, False, blnEmail, Settings.PrinterEnable)

            ' Every choice other than a successful Abort or Check comes back here and shows the QR
            ' screen again.
            Select Case qrQrResult

                    'There are different outcomes depending on the operators choice
                Case TenderOperations.QrResult.Abort
                    ' Return happens only after the cancel succeeds. A failed cancel is swallowed
                    ' and the QR screen comes back, so Abort can be pressed again.
                    Try
                        m_toTender.CancelOrder(moorVoucher.id)
                        Return
                    Catch
                    End Try

                Case TenderOperations.QrResult.Check
                    ' In earn mode this button reads "Close". The flow ends here without asking
                    ' the server for the order status.
                    Return

                Case TenderOperations.QrResult.Email

                    'The user is asked to add an email address to send the invoice or receipt too
                    strCustomerEmail = m_toTender.EnterEarnEMailAddress()

                    ' Nothing means the address dialog was not confirmed, so nothing is sent.
                    If (strCustomerEmail IsNot Nothing) Then

                        'Ensure the email sends
                        Do
                            Try
                                m_toTender.SendEarnEmail(moorVoucher, strCustomerEmail)
                                Exit Do
                            Catch ex As Exception
                                strError = ex.Message
                            End Try
                            blnQueryResult = m_toTender.AskQuestion("Error sending E-Mail", "There was an error sending the e-mail." & vbNewLine & vbNewLine & strError, "Retry", "Cancel")
                            If Not (blnQueryResult) Then
                                ' Exit Do leaves only the innermost retry loop. Control goes back
                                ' to the outer loop, which shows the QR screen again.
                                Exit Do
                            End If
                        Loop
                    End If

                Case TenderOperations.QrResult.Print

                    'This will print the invoice once the button is pressed
                    m_toTender.PrintEarnVoucher(New Transaction(moorVoucher))

                Case TenderOperations.QrResult.Sms

                    'The user is asked to add a phone number to send the invoice or receipt too
                    strCustomerMobile = m_toTender.EnterEarnMobileNumber()

                    If (strCustomerMobile IsNot Nothing) Then

                        'Ensure the SMS sends
                        Do
                            Try
                                m_toTender.SendEarnSMS(strCustomerMobile, moorVoucher)
                                Exit Do
                            Catch ex As Exception
                                strError = ex.Message
                            End Try
                            blnQueryResult = m_toTender.AskQuestion("Error sending SMS", "There was an error sending the SMS." & vbNewLine & vbNewLine & strError, "Retry", "Cancel")
                            If Not (blnQueryResult) Then
                                Exit Do
                            End If
                        Loop
                    End If
            End Select

        Loop

    End Sub

    ''' <summary>
    ''' Unlike earning, no store balance is checked. The flow always ends on a completion screen
    ''' that waits for its Close button, whether or not the redemption was approved.
    ''' </summary>
    Private Sub ProcessSpendPoints(decAmount As Decimal, blnAmountSpecified As Boolean)
        'This procedure contains all the operations for the spend points

        Dim blnQueryResult As Boolean
        Dim blnApproved As Boolean
        Dim moorVoucher As MerchantOrdersOrderResponse
        Dim strError As String
        Dim qrQrResult As TenderOperations.QrResult

        Dim strStatus As String
        Dim blnEmail As Boolean
        Dim strCustomerEmail As String
        Dim strCustomerMobile As String

        'Any operations that require a form on the main thread can be done with the TenderOperations instance
        If (blnAmountSpecified = False) Then
            Try
                decAmount = m_toTender.EnterAmount("Enter the dollar value to spend")
            Catch
                Return
            End Try
        End If

        'Redeem the points on the server
        Do
            Try
                moorVoucher = m_toTender.RedeemPoints(decAmount)
                Exit Do
            Catch ex As Exception
                strError = ex.Message
            End Try
            blnQueryResult = m_toTender.AskQuestion("Error redeeming points.", "There was an error communicating with Rennovel." & vbNewLine & vbNewLine & strError, "Retry", "Cancel")
            If Not (blnQueryResult) Then
                Return
            End If
        Loop

        Dim strAmountTendered As String
        strAmountTendered = "Amount tendered : " & decAmount.ToString("C2")

        Dim strPointsSpent As String
        ' The word "point" is used only when the value's text is exactly "1".
        If (moorVoucher.customer_paid.Value.ToString = "1") Then
            strPointsSpent = "Points Spent : " & moorVoucher.customer_paid.Value.ToString & " point"
        Else
            strPointsSpent = "Points Spent : " & moorVoucher.customer_paid.Value.ToString & " points"
        End If

        'If the customer QR is on, it will show the qr on the second screen
        If (Settings.CustomerQrEnable) Then
            m_toTender.ShowCustomerQR(moorVoucher.token, strAmountTendered, strPointsSpent)
        End If

        'Determine whether email is enabled
        blnEmail = (Not String.IsNullOrEmpty(Settings.EmailServer) AndAlso Not String.IsNullOrEmpty(Settings.EmailUsername) AndAlso Not String.IsNullOrEmpty(Settings.EmailPassword) AndAlso Not String.IsNullOrEmpty(Settings.EmailFrom))

        'Show the generated code on the form for the operator to check for the status of the order
        Do

            'Show a generated code on the form, with various buttons for the operator depending on the settings of the form
            qrQrResult = m_toTender.ShowOperatorQR(moorVoucher.token, strAmountTendered, strPointsSpent, True, blnEmail, Settings.PrinterEnable)

            Select Case qrQrResult

                Case TenderOperations.QrResult.Abort

                    'If the voucher is cancelled then it is terminated from all sources
                    Try
                        m_toTender.CancelOrder(moorVoucher.id)
                        ' This Exit Do is not inside an inner Do, so it leaves the QR loop.
                        ' blnApproved stays False and the Redeem Failed screen follows. If
                        ' CancelOrder throws, the error is swallowed and the QR screen is shown
                        ' again, so the operator can abort again.
                        Exit Do 'Return (Do until 'approved')
                    Catch
                    End Try

                Case TenderOperations.QrResult.Check

                    'Retrieves the status of the order
                    Try
                        ' Only the exact, case-sensitive state "accepted" ends the loop as
                        ' approved. Any other state, or an error fetching it, puts the QR screen
                        ' back up.
                        strStatus = m_toTender.GetOrderStatus(moorVoucher)
                        If (strStatus = "accepted") Then
                            blnApproved = True
                            Exit Do 'Return (Do until 'approved')
                        End If
                    Catch
                    End Try

                Case TenderOperations.QrResult.Email

                    'The user is asked to add an email address to send the invoice or receipt too
                    strCustomerEmail = m_toTender.EnterSpendEMailAddress()

                    If (strCustomerEmail IsNot Nothing) Then

                        'Ensures that the email is sent
                        Do
                            Try
                                m_toTender.SendSpendEmail(strCustomerEmail, moorVoucher)
                                Exit Do
                            Catch ex As Exception
                                strError = ex.Message
                            End Try
                            blnQueryResult = m_toTender.AskQuestion("Error sending E-Mail", "There was an error sending the e-mail." & vbNewLine & vbNewLine & strError, "Retry", "Cancel")
                            If Not (blnQueryResult) Then
                                Exit Do
                            End If
                        Loop
                    End If

                Case TenderOperations.QrResult.Print

                    'This will print the invoice once the button is pressed
                    m_toTender.PrintSpendVoucher(New Transaction(moorVoucher))

                Case TenderOperations.QrResult.Sms

                    'The user is asked to add a phone number to send the invoice or receipt too
                    strCustomerMobile = m_toTender.EnterSpendMobileNumber()

                    If (strCustomerMobile IsNot Nothing) Then

                        'Ensures that the SMS is sent
                        Do
                            Try
                                m_toTender.SendSpendSMS(strCustomerMobile, moorVoucher)
                                Exit Do
                            Catch ex As Exception
                                strError = ex.Message
                            End Try
                            blnQueryResult = m_toTender.AskQuestion("Error sending SMS", "There was an error sending the SMS." & vbNewLine & vbNewLine & strError, "Retry", "Cancel")
                            If Not (blnQueryResult) Then
                                Exit Do
                            End If
                        Loop
                    End If
            End Select

        Loop


        'Once approved – completed sale. Not approved – refund the customer cash.
        If (blnApproved) Then
            'The completed sale
            m_toTender.ShowTransactionComplete("Redeem Complete", "Successfully redeemed points", True)
        Else
            'The incomplete sale
            m_toTender.ShowTransactionComplete("Redeem Failed", "Failed to redeem points", False)
        End If

    End Sub

#End Region

#Region "UI procedures"

    ''' <summary>
    ''' Each Show* procedure shows exactly one panel and hides the other four. A new panel must be
    ''' hidden in every one of them. They must run on the UI thread.
    ''' </summary>
    Private Sub ShowAmountEntry(strCaption As String)
        Me.lblTenderCaption.Text = strCaption

        Me.pnlTender.Visible = True
        Me.pnlComms.Visible = False
        Me.pnlQuery.Visible = False
        Me.pnlQr.Visible = False
        Me.pnlComplete.Visible = False

        Me.txtTenderAmount.Focus()
    End Sub

    Private Sub ShowComms(strCaption As String, strBody As String)
        Me.lblCommCaption.Text = strCaption
        Me.lblCommStatus.Text = strBody

        Me.pnlTender.Visible = False
        Me.pnlComms.Visible = True
        Me.pnlQuery.Visible = False
        Me.pnlQr.Visible = False
        Me.pnlComplete.Visible = False
    End Sub

    Private Sub ShowQuery(strCaption As String, strBody As String, strOptionPositive As String, strOptionNegative As String)
        Me.lblQueryCaption.Text = strCaption
        Me.lblQueryText.Text = strBody
        ' abQuery1 is the left, negative button and abQuery2 the right, positive one. Their
        ' handlers return False and True respectively, so AskQuestion is True only for the
        ' positive option.
        Me.abQuery1.Text = strOptionNegative
        Me.abQuery2.Text = strOptionPositive

        Me.pnlTender.Visible = False
        Me.pnlComms.Visible = False
        Me.pnlQuery.Visible = True
        Me.pnlQr.Visible = False
        Me.pnlComplete.Visible = False
    End Sub

    Private Sub ShowCode(strBarcode As String, strLine1 As String, strLine2 As String, blnShowCheck As Boolean, blnShowEmail As Boolean, blnShowPrint As Boolean)
        ' The QR encodes the order token. The two caption lines are display text only.
        Me.qcdQr.QrCodeData = strBarcode
        Me.lblQrLine1.Text = strLine1
        Me.lblQrLine2.Text = strLine2
        Me.abQrEmail.Visible = blnShowEmail
        Me.abQrPrint.Visible = blnShowPrint
        ' The same button raises QrResult.Check in both modes. Only its label changes: earn shows
        ' "Close" and spend shows "Check".
        If (blnShowCheck) Then
            Me.abQrCheck.Text = "Check"
        Else
            Me.abQrCheck.Text = "Close"
        End If

        Me.pnlTender.Visible = False
        Me.pnlComms.Visible = False
        Me.pnlQuery.Visible = False
        Me.pnlQr.Visible = True
        Me.pnlComplete.Visible = False
    End Sub

    Private Sub ShowComplete(strCaption As String, strBody As String, blnSuccess As Boolean)
        Me.lblCompleteCaption.Text = strCaption
        Me.lblCompleteText.Text = strBody
        If (blnSuccess) Then
            Me.pbCompleteIcon.Image = My.Resources.TransactionComplete
        Else
            Me.pbCompleteIcon.Image = My.Resources.TransactionFail
        End If

        Me.pnlTender.Visible = False
        Me.pnlComms.Visible = False
        Me.pnlQuery.Visible = False
        Me.pnlQr.Visible = False
        Me.pnlComplete.Visible = True
    End Sub

#End Region

    ''' <summary>
    ''' Runs the tender flow on its own thread so the form stays responsive during server calls.
    ''' Each public method is called from that worker. It puts its screen up through
    ''' InvokeOnMainThread, then blocks on an AutoResetEvent until a button handler on the UI thread
    ''' signals it.
    ''' </summary>
    Private Class TenderOperations
        Implements IDisposable

#Region "Definitions"
        Public Enum QrResult
            Abort
            Check
            Email
            Print
            Sms
        End Enum

        ''' <summary>
        ''' Raised on the worker thread.
        ''' </summary>
        Public Event Process(tmeTenderMode As TenderModeEnum, decAmount As Decimal, blnAmountSpecified As Boolean)

        ''' <summary>
        ''' Raised on the UI thread through BeginInvoke from OperationThread.
        ''' </summary>
        Public Event Complete()

#End Region

#Region "Threading variables"
        'Multi-threading variables. 
        'These handle UI calls that have to be done in the form’s thread.
        Private Delegate Sub NoArgsDelegate()
        ''' <summary>
        ''' An AutoResetEvent releases one WaitOne per Set and then resets itself. A click that
        ''' arrives while the worker is not waiting stays signalled and releases the next wait at
        ''' once. Several clicks before a wait still count as one.
        ''' </summary>
        Private m_areEnterAmountComplete As New AutoResetEvent(False)
        Private m_areQueryComplete As New AutoResetEvent(False)
        Private m_areQrComplete As New AutoResetEvent(False)
        Private m_areComplete As New AutoResetEvent(False)
        ''' <summary>
        ''' The UI thread writes these results before it calls Set, and the worker reads them only
        ''' after its WaitOne returns. Each result must therefore be assigned before the matching
        ''' event is signalled.
        ''' </summary>
        Private m_decEnterAmountResult As Decimal
        Private m_blnEnterAmountAccepted As Boolean
        Private m_blnQueryResult As Boolean
        Private m_qrQrResult As QrResult

        Private m_blnDisposed As Boolean
        Private m_tOperationThread As Thread
#End Region

        'Variables that the class needs to operate. A reference to the form, variables that were passed to the class, 
        'two important declaration sets with constant values used for form operations and communication with servers.
        Private m_tTenderForm As frmTender
        Private m_tmeTenderMode As TenderModeEnum
        Private m_decAmount As Decimal
        Private m_blnAmountSpecified As Boolean
        Private m_asAccount As AccountSettings

#Region "Constructors"

        'Constructor 1
        ' This is the form copy that the TenderOperations has to manipulate and the type of transaction being undertaken, with the account.
        ' These store your tender method and the account settings required for all back-end communication functions.
        ' The OperationThread is what exists as the tender processing thread. It isn’t started yet – we need to prepare all the events first.
        ' When creating threads make sure you set the IsBackground property to False – otherwise a thread will exit as soon as the form does.

        Public Sub New(tTenderForm As frmTender, tmeTenderMode As TenderModeEnum, asAccount As AccountSettings)
            m_tTenderForm = tTenderForm
            m_tmeTenderMode = tmeTenderMode
            ' Nothing assigns the Decimal default of zero. m_blnAmountSpecified tells the flow to
            ' ask for an amount instead.
            m_decAmount = Nothing
            m_blnAmountSpecified = False
            m_asAccount = asAccount

            ' These WithEvents fields point at the form's own controls, so the Handles methods
            ' below receive their events.
            m_kKeypad = m_tTenderForm.kKeypad
            m_abTenderCancel = m_tTenderForm.abTenderCancel
            m_abQuery1 = m_tTenderForm.abQuery1
            m_abQuery2 = m_tTenderForm.abQuery2
            m_abQrAbort = m_tTenderForm.abQrAbort
            m_abQrCheck = m_tTenderForm.abQrCheck
            m_abQrEmail = m_tTenderForm.abQrEmail
            m_abQrPrint = m_tTenderForm.abQrPrint
            m_abQrSms = m_tTenderForm.abQrSms
            m_abCompleteClose = m_tTenderForm.abCompleteClose

            m_tOperationThread = New Thread(AddressOf OperationThread)
            m_tOperationThread.IsBackground = False
            m_tOperationThread.Name = "Rennovel tender processor"
        End Sub

        'Constructor 2
        'In Constructor 2, the difference is that it contains the decAmount as a parameter so that the amount is preset
        Public Sub New(tTenderForm As frmTender, tmeTenderMode As TenderModeEnum, asAccount As AccountSettings, decAmount As Decimal)
            m_tTenderForm = tTenderForm
            m_tmeTenderMode = tmeTenderMode
            m_decAmount = decAmount
            m_blnAmountSpecified = True
            m_asAccount = asAccount

            m_kKeypad = m_tTenderForm.kKeypad
            m_abTenderCancel = m_tTenderForm.abTenderCancel
            m_abQuery1 = m_tTenderForm.abQuery1
            m_abQuery2 = m_tTenderForm.abQuery2
            m_abQrAbort = m_tTenderForm.abQrAbort
            m_abQrCheck = m_tTenderForm.abQrCheck
            m_abQrEmail = m_tTenderForm.abQrEmail
            m_abQrPrint = m_tTenderForm.abQrPrint
            m_abQrSms = m_tTenderForm.abQrSms
            m_abCompleteClose = m_tTenderForm.abCompleteClose

            m_tOperationThread = New Thread(AddressOf OperationThread)
            m_tOperationThread.IsBackground = False
            m_tOperationThread.Name = "Rennovel tender processor"
        End Sub

#End Region

#Region "Thread management"

        'Sub procedures
        ' Begin starts the OperationThread
        Public Sub Begin()
            ' Starting a Thread a second time throws, so Begin may be called only once per
            ' instance.
            m_tOperationThread.Start()
        End Sub

        'This allows the thread to become accessible when the sub is called
        Private Sub OperationThread()
            ' Any exception that escapes the flow is swallowed here. The Finally block always
            ' queues Complete, so the form closes however the flow ends. BeginInvoke is used so
            ' the worker does not wait for Close. The inner Catch covers a form whose handle no
            ' longer exists.
            Try
                RaiseEvent Process(m_tmeTenderMode, m_decAmount, m_blnAmountSpecified)
            Catch ex As Exception
            Finally
                Try
                    m_tTenderForm.BeginInvoke(New NoArgsDelegate(Sub() RaiseEvent Complete()))
                Catch ex As Exception

                End Try
            End Try
        End Sub

        'These subs cater to whatever operations need to be done on the form’s thread during the operation of the tender machine on the back-end thread.
        ' Not all events are known beforehand, so you may need to add additional handlers as you code.
        Private Sub m_kKeypad_EnterPressed(sender As Object, e As EventArgs) Handles m_kKeypad.EnterPressed
            ' Parsing uses the current culture. Empty or non-numeric text beeps and leaves the
            ' worker waiting.
            If (Decimal.TryParse(m_tTenderForm.txtTenderAmount.Text, m_decEnterAmountResult)) Then
                m_blnEnterAmountAccepted = True
                m_areEnterAmountComplete.Set()
            Else
                Beep()
            End If
        End Sub

        ''' <summary>
        ''' Cancel signals the same event with accepted set to False, which makes EnterAmount throw.
        ''' </summary>
        Private Sub m_abTenderCancel_Click(sender As Object, e As EventArgs) Handles m_abTenderCancel.Click
            m_blnEnterAmountAccepted = False
            m_decEnterAmountResult = Nothing
            m_areEnterAmountComplete.Set()
        End Sub

        Private Sub m_abQuery1_Click(sender As Object, e As EventArgs) Handles m_abQuery1.Click
            m_blnQueryResult = False
            m_areQueryComplete.Set()
        End Sub

        Private Sub m_abQuery2_Click(sender As Object, e As EventArgs) Handles m_abQuery2.Click
            m_blnQueryResult = True
            m_areQueryComplete.Set()
        End Sub

        Private Sub m_abQrAbort_Click(sender As Object, e As EventArgs) Handles m_abQrAbort.Click
            m_qrQrResult = QrResult.Abort
            m_areQrComplete.Set()
        End Sub

        Private Sub m_abQrCheck_Click(sender As Object, e As EventArgs) Handles m_abQrCheck.Click
            m_qrQrResult = QrResult.Check
            m_areQrComplete.Set()
        End Sub

        Private Sub m_abQrEmail_Click(sender As Object, e As EventArgs) Handles m_abQrEmail.Click
            m_qrQrResult = QrResult.Email
            m_areQrComplete.Set()
        End Sub

        Private Sub m_abQrSms_Click(sender As Object, e As EventArgs) Handles m_abQrSms.Click
            m_qrQrResult = QrResult.Sms
            m_areQrComplete.Set()
        End Sub

        Private Sub m_abQrPrint_Click(sender As Object, e As EventArgs) Handles m_abQrPrint.Click
            m_qrQrResult = QrResult.Print
            m_areQrComplete.Set()
        End Sub

        Private Sub m_abCompleteClose_Click(sender As Object, e As EventArgs) Handles m_abCompleteClose.Click
            m_areComplete.Set()
        End Sub

#End Region

#Region "Background procedures"

        'InvokeOnMainThread used to invoke all the sub procedures on the main thread
        Private Sub InvokeOnMainThread(method As [Delegate])
            ' Invoke is synchronous, so the worker waits until the screen change has finished.
            ' Called on the UI thread itself, the delegate runs directly, because Invoke is only
            ' needed across threads.
            If (m_tTenderForm.InvokeRequired) Then
                m_tTenderForm.Invoke(method)
            Else
                method.DynamicInvoke()
            End If
        End Sub

        'Enter amount is a procedure that allows the user to enter the amount into the field that is ready to be tendered
        Public Function EnterAmount(strCaption As String) As Decimal
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowAmountEntry(strCaption)))
            m_areEnterAmountComplete.WaitOne()

            'If it isn't accepted or cancelled, it throws an exception
            If (m_blnEnterAmountAccepted) Then
                Return m_decEnterAmountResult
            Else
                ' The exception is how cancellation reaches the caller. Both Process procedures
                ' return when they catch it.
                Throw New Exception("Entry cancelled.")
            End If
        End Function

        'Checks the stores balance of points and compares it to the amount entered
        Public Function CheckBalance(decAmountRequested As Decimal) As Boolean
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Checking balance." & vbNewLine & "Please wait...", "Checking store balance...")))
            ' The cost in points is the amount times StoreMultiplier. For example, 20.00 spent
            ' with a multiplier of 10 costs 200, so a balance of 150 returns False. A failing
            ' balance query throws to the caller's retry loop.
            Dim decBalance As Decimal = MerchantBalance.QueryBalance(m_asAccount)
            Dim decCost = decAmountRequested * Settings.StoreMultiplier
            If (decBalance >= decCost) Then
                Return True
            Else
                Return False
            End If
        End Function

        'Asks a yes or no question on the form, the function returns boolean value
        'AskQuestion can handle two options.
        Public Function AskQuestion(strCaption As String, strBody As String, strOptionPositive As String, strOptionNegative As String) As Boolean
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowQuery(strCaption, strBody, strOptionPositive, strOptionNegative)))
            m_areQueryComplete.WaitOne()
            Return m_blnQueryResult
        End Function

        'This generates the voucher that includes the amount and it checks to see if it has been processed or not depending on the state
        Public Function GenerateVoucher(decAmount As Decimal) As MerchantOrdersOrderResponse

            'Generate a voucher
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Requesting voucher." & vbNewLine & "Please wait...", "Requesting voucher...")))
            Dim morResponse As MerchantOrdersResponse = LAWebService.CreateOrder("counter", decAmount, m_asAccount.AuthToken)
            ' A missing response, order or state is treated as a communication failure. Any state
            ' other than "pending", compared without regard to case, is treated as a rejection.
            ' Both throw, so the caller's retry prompt shows the message.
            If (morResponse IsNot Nothing AndAlso morResponse.order IsNot Nothing AndAlso morResponse.order.state IsNot Nothing) Then
                'Error on the state is thrown if it is not processed correctly
                If (morResponse.order.state.ToLower <> "pending") Then
                    Throw New Exception("Rennovel rejected our tender request.")
                End If
            Else
                Throw New Exception("There was a problem communicating with the Rennovel servers.")
            End If
            Return morResponse.order
        End Function

        ''' <summary>
        ''' Uses the same order call as GenerateVoucher with the order type "loyalty" instead of
        ''' "counter". The same null and "pending" checks apply.
        ''' </summary>
        Public Function RedeemPoints(decAmount As Decimal) As MerchantOrdersOrderResponse

            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Redeeming points." & vbNewLine & "Please wait...", "Redeeming points...")))
            'Generate a voucher
            Dim morResponse As MerchantOrdersResponse = LAWebService.CreateOrder("loyalty", decAmount, m_asAccount.AuthToken)
            If (morResponse IsNot Nothing AndAlso morResponse.order IsNot Nothing AndAlso morResponse.order.state IsNot Nothing) Then
                'Error on the state is thrown if it is not processed correctly
                If (morResponse.order.state.ToLower <> "pending") Then
                    Throw New Exception("Rennovel rejected our tender request.")
                End If
            Else
                Throw New Exception("There was a problem communicating with the Rennovel servers.")
            End If
            Return morResponse.order
        End Function

        'New procedure allows the function to retrieve the latest status of the order
        'The state will change from pending only when the customer scans the barcode
        Public Function GetOrderStatus(moorOrder As MerchantOrdersOrderResponse) As String
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Getting transaction status." & vbNewLine & "Please wait...", "Requesting status...")))
            Return LAWebService.GetOrderStatus(moorOrder, m_asAccount.AuthToken)
        End Function

        'This procedure will cancel the order on the server and update the voucher on the customers phone to show that it has been cancelled and is invalid for use.
        Public Sub CancelOrder(intOrderID As Integer)
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Cancelling transaction." & vbNewLine & "Please wait...", "Cancelling transaction...")))
            ' Errors from the service reach the caller, and both callers swallow them.
            LAWebService.CancelOrder(intOrderID, m_asAccount.AuthToken)
        End Sub

        'Send email and send email send the invoice and receipt via email for both earn and spend points
        Public Sub SendEarnEmail(moorOrder As MerchantOrdersOrderResponse, strEmailAddress As String)
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Sending E-Mail to customer." & vbNewLine & "Please wait...", "Sending E-Mail...")))
            ' If any mail setting is empty, this returns without sending and without an error.
            If Not String.IsNullOrEmpty(Settings.EmailServer) AndAlso Not String.IsNullOrEmpty(Settings.EmailUsername) AndAlso Not String.IsNullOrEmpty(Settings.EmailPassword) AndAlso Not String.IsNullOrEmpty(Settings.EmailFrom) Then
                Dim eMail As New clsEmail("EmailEarnPoints.xslt")
                eMail.SetDataSource(CompileXmlVoucher(moorOrder))
                eMail.Send(strEmailAddress)
            End If
        End Sub


        Public Sub SendSpendEmail(strEmailAddress As String, moorOrder As MerchantOrdersOrderResponse)
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Sending E-Mail to customer." & vbNewLine & "Please wait...", "Sending E-Mail...")))
            If Not String.IsNullOrEmpty(Settings.EmailServer) AndAlso Not String.IsNullOrEmpty(Settings.EmailUsername) AndAlso Not String.IsNullOrEmpty(Settings.EmailPassword) AndAlso Not String.IsNullOrEmpty(Settings.EmailFrom) Then
                Dim eMail As New clsEmail("EmailSpendPoints.xslt")
                ' Spend mail uses the invoice XML, which also carries PointsSpent. Earn mail uses
                ' the shorter voucher XML.
                eMail.SetDataSource(CompileXmlInvoice(moorOrder))
                eMail.Send(strEmailAddress)
            End If
        End Sub

        Public Sub SendInvoiceEmail(strEmailAddress As String, moorOrder As MerchantOrdersOrderResponse)
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Sending E-Mail to customer." & vbNewLine & "Please wait...", "Sending E-Mail...")))
            If Not String.IsNullOrEmpty(Settings.EmailServer) AndAlso Not String.IsNullOrEmpty(Settings.EmailUsername) AndAlso Not String.IsNullOrEmpty(Settings.EmailPassword) AndAlso Not String.IsNullOrEmpty(Settings.EmailFrom) Then
                Dim eMail As New clsEmail("EmailSpendPointsInvoice.xslt")
                eMail.SetDataSource(CompileXmlInvoice(moorOrder))
                eMail.Send(strEmailAddress)
            End If
        End Sub

        'Send SMS sends an SMS to the customer with the information in the MerchantOrdersOrderResponse object
        Public Sub SendEarnSMS(strMobileNumber As String, moorOrder As MerchantOrdersOrderResponse)
            ' The voucher link is shortened before it is put into the SMS text. Trim removes
            ' surrounding whitespace left by the stylesheet.
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Sending SMS to customer." & vbNewLine & "Please wait...", "Sending SMS...")))

            'Format the order token into the URL
            Dim strUrl As String = String.Format("http://app.rennovel.example/guest/{0}", moorOrder.token)

            'The URL is shortened for SMS
            strUrl = BitLy.Shrink(strUrl)

            'Use a helper object “SmsFormat” to convert the order into an XDocument, and then applying the XSLT stylesheet to it.
            Dim strSms As String = SmsFormat.GetSms("SmsEarnPoints.xslt",
                                                     New XDocument(New XElement("Voucher",
                                                                        New XElement("Token", moorOrder.token),
                                                                        New XElement("MoneySpent", moorOrder.amount),
                                                                        New XElement("PointsEarned", moorOrder.points_earned),
                                                                        New XElement("PointsSpent", moorOrder.customer_paid),
                                                                        New XElement("Link", strUrl))))

            'Once the data for the order is ready, send it through the SMS gateway – this handles the finer details of the SMS itself
            SmsGateway.Send(strMobileNumber, strSms.Trim)
        End Sub

        ''' <summary>
        ''' This builds the same XML as SendEarnSMS; only the stylesheet differs.
        ''' </summary>
        Public Sub SendSpendSMS(strMobileNumber As String, moorOrder As MerchantOrdersOrderResponse)
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Sending SMS to customer." & vbNewLine & "Please wait...", "Sending SMS...")))

            'Format the order token into the URL
            Dim strUrl As String = String.Format("http://app.rennovel.example/guest/{0}", moorOrder.token)

            'The URL is shortened for SMS
            strUrl = BitLy.Shrink(strUrl)

            'Use a helper object “SmsFormat” to convert the order into an XDocument, and then applying the XSLT stylesheet to it.
            Dim strSms As String = SmsFormat.GetSms("SmsSpendPoints.xslt",
                                                     New XDocument(New XElement("Voucher",
                                                                        New XElement("Token", moorOrder.token),
                                                                        New XElement("MoneySpent", moorOrder.amount),
                                                                        New XElement("PointsEarned", moorOrder.points_earned),
                                                                        New XElement("PointsSpent", moorOrder.customer_paid),
                                                                        New XElement("Link", strUrl))))

            'Once the data for the order is ready, send it through the SMS gateway – this handles the finer details of the SMS itself
            SmsGateway.Send(strMobileNumber, strSms.Trim)
        End Sub

        'Print earn voucher prints out the earn points voucher, looks for a template in your printouts folder and reverts back to default if none are found
        Public Sub PrintEarnVoucher(tTransaction As Transaction)
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Printing voucher" & vbNewLine & "Please wait...", "Printing voucher...")))

            'Get a handle to the receipt printer
            Dim rpdPrinter As ReceiptPrinter.ReceiptPrinterDevice = ReceiptPrinter.GetPrinter(Settings.PrinterName, Settings.PrinterType)
            ' No printer means nothing is printed and no error is raised.
            If (rpdPrinter IsNot Nothing) Then

                Try
                    'Check for a template
                    If (TemplateFiles.FileExists("ReceiptEarnPoints.xml")) Then
                        ' A template file selects the device's own voucher printing. Without one,
                        ' a bitmap is rendered at the printer's pixel width.
                        ReceiptPrinter.PrintVoucher(rpdPrinter, tTransaction.Token, TenderModeEnum.EarnPoints, tTransaction.Amount, tTransaction.PointsEarned)
                    Else

                        'Use internal receipt layout
                        Dim lalLayout As New RennoVelLayout("VoucherEarnV2.xml")
                        ' Using disposes the rendered bitmap once it has been sent to the printer.
                        Using bmpVoucher As Bitmap = lalLayout.Render(ReceiptPrinter.GetPrinterWidthPixels(rpdPrinter),
                                                                       RennoVelLayout.GetDataFromTransaction(tTransaction, m_asAccount.StoreName))

                            ReceiptPrinter.PrintBitmap(rpdPrinter, bmpVoucher)
                        End Using
                    End If
                Catch ex As Exception
                    'We failed to print the voucher, but this won't affect the transaction
                End Try
            End If
        End Sub

        Public Sub PrintSpendVoucher(tTransaction As Transaction)
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComms("Printing voucher" & vbNewLine & "Please wait...", "Printing voucher...")))

            'Get a handle to the receipt printer
            Dim rpdPrinter As ReceiptPrinter.ReceiptPrinterDevice = ReceiptPrinter.GetPrinter(Settings.PrinterName, Settings.PrinterType)
            If (rpdPrinter IsNot Nothing) Then
                Try
                    'Check for a template
                    If (TemplateFiles.FileExists("ReceiptSpendPoints.xml")) Then
                        ' The spend voucher passes no amount, only the points spent.
                        ReceiptPrinter.PrintVoucher(rpdPrinter, tTransaction.Token, TenderModeEnum.SpendPoints, Nothing, tTransaction.PointsSpent)
                    Else

                        'Use internal receipt layout
                        Dim lalLayout As New RennoVelLayout("VoucherSpendV2.xml")
                        Using bmpVoucher As Bitmap = lalLayout.Render(ReceiptPrinter.GetPrinterWidthPixels(rpdPrinter),
                                                                       RennoVelLayout.GetDataFromTransaction(tTransaction, m_asAccount.StoreName))

                            ReceiptPrinter.PrintBitmap(rpdPrinter, bmpVoucher)
                        End Using
                    End If
                Catch ex As Exception
                    'We failed to print the voucher, but this won't affect the transaction
                End Try
            End If
        End Sub

        'Once the voucher code has been sent back from the server and there is a voucher code that can be read, the voucher can then be shown on the voucher screen 
        ' and the screen on the top of the form can be used as feedback for both the staff member and the customer 
        Public Sub ShowCustomerQR(strToken As String, strLine1 As String, strLine2 As String)
            ' Each call creates a new display and stores it in the field. FormClosing closes only
            ' the instance held there. Show with an owner keeps the display above the tender form.
            InvokeOnMainThread(New NoArgsDelegate(
                               Sub()
                                   m_tTenderForm.m_cqCustomerDisplay = New frmCustomerQr
                                   m_tTenderForm.m_cqCustomerDisplay.Token = strToken
                                   m_tTenderForm.m_cqCustomerDisplay.Line1 = strLine1
                                   m_tTenderForm.m_cqCustomerDisplay.Line2 = strLine2
                                   m_tTenderForm.m_cqCustomerDisplay.Show(m_tTenderForm)
                               End Sub))
        End Sub

        Public Function ShowOperatorQR(strToken As String, strLine1 As String, strLine2 As String, blnShowCheck As Boolean, blnShowEmail As Boolean, blnShowPrint As Boolean) As QrResult
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowCode(strToken, strLine1, strLine2, blnShowCheck, blnShowEmail, blnShowPrint)))
            ' Blocks until one of the five QR buttons signals. The result is whichever button set
            ' m_qrQrResult last.
            m_areQrComplete.WaitOne()
            Return m_qrQrResult
        End Function

        'ShowTransactionComplete displays the complete or incomplete screen on the form, showing whether it succeeded or not. This is user feedback
        Public Sub ShowTransactionComplete(strCaption As String, strBody As String, blnSuccess As Boolean)
            InvokeOnMainThread(New NoArgsDelegate(Sub() m_tTenderForm.ShowComplete(strCaption, strBody, blnSuccess)))
            ' Blocks until the operator presses Close on the completion screen.
            m_areComplete.WaitOne()
        End Sub

        'These functions make the UI forms show the enter email form/enter mobile form and return the string (if any)
        Public Function EnterEarnEMailAddress() As String
            ' strResult is captured by the lambda. Invoke is synchronous, so the dialog has closed
            ' and strResult is assigned before the Return.
            Dim strResult As String = Nothing
            InvokeOnMainThread(New NoArgsDelegate(Sub()
                                                      Using fEmailSelect As New frmEmail
                                                          fEmailSelect.TenderMode = TenderModeEnum.EarnPoints
                                                          If fEmailSelect.ShowDialog(m_tTenderForm) = System.Windows.Forms.DialogResult.OK Then
                                                              strResult = fEmailSelect.EMailAddress
                                                          Else
                                                              strResult = Nothing
                                                          End If
                                                      End Using
                                                  End Sub))
            Return strResult
        End Function

        Public Function EnterSpendEMailAddress() As String
            Dim strResult As String = Nothing
            InvokeOnMainThread(New NoArgsDelegate(Sub()
                                                      Using fEmailSelect As New frmEmail
                                                          fEmailSelect.TenderMode = TenderModeEnum.SpendPoints
                                                          If fEmailSelect.ShowDialog(m_tTenderForm) = System.Windows.Forms.DialogResult.OK Then
                                                              strResult = fEmailSelect.EMailAddress
                                                          Else
                                                              strResult = Nothing
                                                          End If
                                                      End Using
                                                  End Sub))
            Return strResult
        End Function

        Public Function EnterEarnMobileNumber() As String
            Dim strResult As String = Nothing
            InvokeOnMainThread(New NoArgsDelegate(Sub()
                                                      Using fMobileSelect As New frmMobileNumber
                                                          fMobileSelect.TenderMode = TenderModeEnum.EarnPoints
                                                          If fMobileSelect.ShowDialog(m_tTenderForm) = System.Windows.Forms.DialogResult.OK Then
                                                              strResult = fMobileSelect.MobileNumber
                                                          Else
                                                              strResult = Nothing
                                                          End If
                                                      End Using
                                                  End Sub))
            Return strResult
        End Function

        Public Function EnterSpendMobileNumber() As String
            Dim strResult As String = Nothing
            InvokeOnMainThread(New NoArgsDelegate(Sub()
                                                      Using fMobileSelect As New frmMobileNumber
                                                          fMobileSelect.TenderMode = TenderModeEnum.SpendPoints
                                                          If fMobileSelect.ShowDialog(m_tTenderForm) = System.Windows.Forms.DialogResult.OK Then
                                                              strResult = fMobileSelect.MobileNumber
                                                          Else
                                                              strResult = Nothing
                                                          End If
                                                      End Using
                                                  End Sub))
            Return strResult
        End Function

#End Region

#Region "Helper functions"
        'This helper function writes invoice/receipt (voucher) to the XMLdocument for use with XSLT files

        'AddXmlEntry adds a tag name and value to the specified XML element, with the parameters for the XmlDocument, Xml Parent, Tag and Value
        Private Sub AddXmlEntry(xdDocument As XmlDocument, xeParent As XmlElement, strTag As String, strValue As String)
            ' The value goes in as a text node, so XML special characters in it are escaped.
            Dim xeNewElement As XmlElement = xdDocument.CreateElement(strTag)
            xeNewElement.AppendChild(xdDocument.CreateTextNode(strValue))
            xeParent.AppendChild(xeNewElement)
        End Sub

        'The Compile XML functions puts the whole voucher into an XML document for use with XSLT
        Private Function CompileXmlInvoice(moorOrder As MerchantOrdersOrderResponse) As XmlDocument
            'Compile a XML document that references the merchant order provided.
            Dim xdOrder As New XmlDocument()
            ' The invoice carries both PointsSpent and PointsEarned. The earned value here comes
            ' from customer_earned, not points_earned.
            Dim xeVoucher As XmlElement = xdOrder.CreateElement("Voucher")
            AddXmlEntry(xdOrder, xeVoucher, "OrderID", moorOrder.id.ToString)
            AddXmlEntry(xdOrder, xeVoucher, "Token", moorOrder.token)
            AddXmlEntry(xdOrder, xeVoucher, "MoneySpent", moorOrder.amount)
            AddXmlEntry(xdOrder, xeVoucher, "PointsSpent", moorOrder.customer_paid.ToString)
            AddXmlEntry(xdOrder, xeVoucher, "PointsEarned", moorOrder.customer_earned)
            xdOrder.AppendChild(xeVoucher)
            Return xdOrder
        End Function

        Private Function CompileXmlVoucher(moorOrder As MerchantOrdersOrderResponse) As XmlDocument
            'Compile a XML document that references the merchant order provided.
            Dim xdOrder As New XmlDocument()
            Dim xeVoucher As XmlElement = xdOrder.CreateElement("Voucher")
            AddXmlEntry(xdOrder, xeVoucher, "OrderID", moorOrder.id.ToString)
            AddXmlEntry(xdOrder, xeVoucher, "Token", moorOrder.token)
            AddXmlEntry(xdOrder, xeVoucher, "MoneySpent", moorOrder.amount)
            AddXmlEntry(xdOrder, xeVoucher, "PointsEarned", moorOrder.points_earned.ToString)
            xdOrder.AppendChild(xeVoucher)
            Return xdOrder
        End Function

#End Region

#Region "Tender screen UI"

        ''' <summary>
        ''' Assigned in the constructors from the form's controls, so the Handles clauses in this
        ''' class attach to them.
        ''' </summary>
        Private WithEvents m_kKeypad As Keypad
        Private WithEvents m_abTenderCancel As ArrowButton
        Private WithEvents m_abQuery1 As ArrowButton
        Private WithEvents m_abQuery2 As ArrowButton
        Private WithEvents m_abQrAbort As ArrowButton
        Private WithEvents m_abQrCheck As ArrowButton
        Private WithEvents m_abQrEmail As ArrowButton
        Private WithEvents m_abQrPrint As ArrowButton
        Private WithEvents m_abQrSms As ArrowButton
        Private WithEvents m_abCompleteClose As ArrowButton

#End Region

#Region "IDisposable implementation"

        ''' <summary>
        ''' Only the first call does anything. Abort interrupts the worker even while it is blocked
        ''' in WaitOne, and its Finally block still runs. Join then waits until the worker has
        ''' ended.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(disposing As Boolean)
            If (Not (Me.m_blnDisposed)) Then
                If (disposing) Then
                    ' Assigning Nothing to a WithEvents field detaches its Handles methods. After
                    ' this, clicks on these controls no longer reach this instance.
                    m_kKeypad = Nothing
                    m_abTenderCancel = Nothing
                    m_abQuery1 = Nothing
                    m_abQuery2 = Nothing
                    m_abQrAbort = Nothing
                    m_abQrCheck = Nothing
                    m_abQrEmail = Nothing
                    m_abQrPrint = Nothing
                    m_abQrSms = Nothing
                    m_abCompleteClose = Nothing

                    m_tOperationThread.Abort()
                    m_tOperationThread.Join()

                    m_areEnterAmountComplete.Dispose()
                    m_areEnterAmountComplete = Nothing

                    m_areQueryComplete.Dispose()
                    m_areQueryComplete = Nothing

                    m_areQrComplete.Dispose()
                    m_areQrComplete = Nothing

                    m_areComplete.Dispose()
                    m_areComplete = Nothing

                End If

            End If
            Me.m_blnDisposed = True
        End Sub

        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub

#End Region

    End Class

End Class
