<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTender
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTender))
        Me.pnlTender = New System.Windows.Forms.Panel()
        Me.abTenderCancel = New RennoVel.ArrowButton()
        Me.kKeypad = New RennoVel.Keypad()
        Me.txtTenderAmount = New System.Windows.Forms.TextBox()
        Me.lblTenderCaption = New System.Windows.Forms.Label()
        Me.pnlQuery = New System.Windows.Forms.Panel()
        Me.abQuery2 = New RennoVel.ArrowButton()
        Me.abQuery1 = New RennoVel.ArrowButton()
        Me.lblQueryText = New System.Windows.Forms.Label()
        Me.lblQueryCaption = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.laComms = New RennoVel.LoadingAnimation()
        Me.lblCommStatus = New System.Windows.Forms.Label()
        Me.lblCommCaption = New System.Windows.Forms.Label()
        Me.pnlQr = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.abQrSms = New RennoVel.ArrowButton()
        Me.abQrAbort = New RennoVel.ArrowButton()
        Me.abQrCheck = New RennoVel.ArrowButton()
        Me.abQrEmail = New RennoVel.ArrowButton()
        Me.abQrPrint = New RennoVel.ArrowButton()
        Me.lblQrCaption = New System.Windows.Forms.Label()
        Me.lblQrLine2 = New System.Windows.Forms.Label()
        Me.lblQrLine1 = New System.Windows.Forms.Label()
        Me.qcdQr = New RennoVel.QrCodeDisplay()
        Me.pnlComms = New System.Windows.Forms.Panel()
        Me.pnlComplete = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCompleteText = New System.Windows.Forms.Label()
        Me.abCompleteClose = New RennoVel.ArrowButton()
        Me.lblCompleteCaption = New System.Windows.Forms.Label()
        Me.pbCompleteIcon = New System.Windows.Forms.PictureBox()
        Me.pnlTender.SuspendLayout()
        Me.pnlQuery.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlQr.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.pnlComms.SuspendLayout()
        Me.pnlComplete.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.pbCompleteIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTender
        '
        Me.pnlTender.Controls.Add(Me.abTenderCancel)
        Me.pnlTender.Controls.Add(Me.kKeypad)
        Me.pnlTender.Controls.Add(Me.txtTenderAmount)
        Me.pnlTender.Controls.Add(Me.lblTenderCaption)
        Me.pnlTender.Location = New System.Drawing.Point(404, 12)
        Me.pnlTender.Name = "pnlTender"
        Me.pnlTender.Size = New System.Drawing.Size(386, 525)
        Me.pnlTender.TabIndex = 5
        '
        'abTenderCancel
        '
        Me.abTenderCancel.Location = New System.Drawing.Point(3, 464)
        Me.abTenderCancel.Name = "abTenderCancel"
        Me.abTenderCancel.Size = New System.Drawing.Size(380, 58)
        Me.abTenderCancel.TabIndex = 3
        Me.abTenderCancel.Text = "Cancel"
        '
        'kKeypad
        '
        Me.kKeypad.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.kKeypad.ButtonTextColor = System.Drawing.Color.White
        Me.kKeypad.EnableBackspace = True
        Me.kKeypad.EnableClear = True
        Me.kKeypad.EnableDecimal = True
        Me.kKeypad.EnableDoubleZero = True
        Me.kKeypad.EnableEnter = True
        Me.kKeypad.Location = New System.Drawing.Point(3, 77)
        Me.kKeypad.Name = "kKeypad"
        Me.kKeypad.Size = New System.Drawing.Size(380, 380)
        Me.kKeypad.TabIndex = 2
        Me.kKeypad.TargetTextBox = Me.txtTenderAmount
        '
        'txtTenderAmount
        '
        Me.txtTenderAmount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTenderAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTenderAmount.Location = New System.Drawing.Point(3, 33)
        Me.txtTenderAmount.Name = "txtTenderAmount"
        Me.txtTenderAmount.Size = New System.Drawing.Size(380, 38)
        Me.txtTenderAmount.TabIndex = 1
        '
        'lblTenderCaption
        '
        Me.lblTenderCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTenderCaption.Location = New System.Drawing.Point(0, 0)
        Me.lblTenderCaption.Name = "lblTenderCaption"
        Me.lblTenderCaption.Size = New System.Drawing.Size(386, 30)
        Me.lblTenderCaption.TabIndex = 0
        Me.lblTenderCaption.Text = "Enter the tender amount"
        Me.lblTenderCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlQuery
        '
        Me.pnlQuery.Controls.Add(Me.abQuery2)
        Me.pnlQuery.Controls.Add(Me.abQuery1)
        Me.pnlQuery.Controls.Add(Me.lblQueryText)
        Me.pnlQuery.Controls.Add(Me.lblQueryCaption)
        Me.pnlQuery.Location = New System.Drawing.Point(1188, 12)
        Me.pnlQuery.Name = "pnlQuery"
        Me.pnlQuery.Size = New System.Drawing.Size(386, 525)
        Me.pnlQuery.TabIndex = 4
        '
        'abQuery2
        '
        Me.abQuery2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.abQuery2.ArrowDirection = RennoVel.ArrowButton.ArrowDirectionEnum.Right
        Me.abQuery2.Location = New System.Drawing.Point(216, 463)
        Me.abQuery2.Name = "abQuery2"
        Me.abQuery2.Size = New System.Drawing.Size(167, 59)
        Me.abQuery2.TabIndex = 3
        Me.abQuery2.Text = "Positive"
        '
        'abQuery1
        '
        Me.abQuery1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.abQuery1.ArrowDirection = RennoVel.ArrowButton.ArrowDirectionEnum.Left
        Me.abQuery1.Location = New System.Drawing.Point(3, 463)
        Me.abQuery1.Name = "abQuery1"
        Me.abQuery1.Size = New System.Drawing.Size(167, 59)
        Me.abQuery1.TabIndex = 2
        Me.abQuery1.Text = "Negative"
        '
        'lblQueryText
        '
        Me.lblQueryText.Location = New System.Drawing.Point(0, 49)
        Me.lblQueryText.Margin = New System.Windows.Forms.Padding(0)
        Me.lblQueryText.Name = "lblQueryText"
        Me.lblQueryText.Size = New System.Drawing.Size(386, 411)
        Me.lblQueryText.TabIndex = 1
        Me.lblQueryText.Text = "Error text here."
        Me.lblQueryText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQueryCaption
        '
        Me.lblQueryCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblQueryCaption.Location = New System.Drawing.Point(0, 0)
        Me.lblQueryCaption.Name = "lblQueryCaption"
        Me.lblQueryCaption.Size = New System.Drawing.Size(386, 49)
        Me.lblQueryCaption.TabIndex = 0
        Me.lblQueryCaption.Text = "Query / error display"
        Me.lblQueryCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.laComms, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCommStatus, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCommCaption, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(386, 525)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'laComms
        '
        Me.laComms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.laComms.Location = New System.Drawing.Point(129, 198)
        Me.laComms.Margin = New System.Windows.Forms.Padding(0)
        Me.laComms.Name = "laComms"
        Me.laComms.Size = New System.Drawing.Size(128, 128)
        Me.laComms.TabIndex = 1
        '
        'lblCommStatus
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblCommStatus, 3)
        Me.lblCommStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCommStatus.Location = New System.Drawing.Point(0, 326)
        Me.lblCommStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCommStatus.Name = "lblCommStatus"
        Me.lblCommStatus.Size = New System.Drawing.Size(386, 199)
        Me.lblCommStatus.TabIndex = 2
        Me.lblCommStatus.Text = "Status"
        Me.lblCommStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCommCaption
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblCommCaption, 3)
        Me.lblCommCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCommCaption.Location = New System.Drawing.Point(3, 0)
        Me.lblCommCaption.Name = "lblCommCaption"
        Me.lblCommCaption.Size = New System.Drawing.Size(380, 49)
        Me.lblCommCaption.TabIndex = 0
        Me.lblCommCaption.Text = "Comms display." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please wait..."
        Me.lblCommCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlQr
        '
        Me.pnlQr.Controls.Add(Me.TableLayoutPanel2)
        Me.pnlQr.Controls.Add(Me.lblQrCaption)
        Me.pnlQr.Controls.Add(Me.lblQrLine2)
        Me.pnlQr.Controls.Add(Me.lblQrLine1)
        Me.pnlQr.Controls.Add(Me.qcdQr)
        Me.pnlQr.Location = New System.Drawing.Point(12, 12)
        Me.pnlQr.Name = "pnlQr"
        Me.pnlQr.Size = New System.Drawing.Size(386, 525)
        Me.pnlQr.TabIndex = 6
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.abQrSms, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.abQrAbort, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.abQrCheck, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.abQrEmail, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.abQrPrint, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 395)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(386, 130)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'abQrSms
        '
        Me.abQrSms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.abQrSms.Location = New System.Drawing.Point(291, 3)
        Me.abQrSms.Name = "abQrSms"
        Me.abQrSms.Size = New System.Drawing.Size(92, 59)
        Me.abQrSms.TabIndex = 7
        Me.abQrSms.Text = "SMS"
        '
        'abQrAbort
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.abQrAbort, 2)
        Me.abQrAbort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.abQrAbort.Location = New System.Drawing.Point(3, 68)
        Me.abQrAbort.Name = "abQrAbort"
        Me.abQrAbort.Size = New System.Drawing.Size(186, 59)
        Me.abQrAbort.TabIndex = 6
        Me.abQrAbort.Text = "Abort"
        '
        'abQrCheck
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.abQrCheck, 2)
        Me.abQrCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.abQrCheck.Location = New System.Drawing.Point(195, 68)
        Me.abQrCheck.Name = "abQrCheck"
        Me.abQrCheck.Size = New System.Drawing.Size(188, 59)
        Me.abQrCheck.TabIndex = 3
        Me.abQrCheck.Text = "Check"
        '
        'abQrEmail
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.abQrEmail, 2)
        Me.abQrEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.abQrEmail.Location = New System.Drawing.Point(99, 3)
        Me.abQrEmail.Name = "abQrEmail"
        Me.abQrEmail.Size = New System.Drawing.Size(186, 59)
        Me.abQrEmail.TabIndex = 5
        Me.abQrEmail.Text = "Email"
        '
        'abQrPrint
        '
        Me.abQrPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.abQrPrint.Location = New System.Drawing.Point(3, 3)
        Me.abQrPrint.Name = "abQrPrint"
        Me.abQrPrint.Size = New System.Drawing.Size(90, 59)
        Me.abQrPrint.TabIndex = 4
        Me.abQrPrint.Text = "Print"
        '
        'lblQrCaption
        '
        Me.lblQrCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblQrCaption.Location = New System.Drawing.Point(0, 0)
        Me.lblQrCaption.Name = "lblQrCaption"
        Me.lblQrCaption.Size = New System.Drawing.Size(386, 49)
        Me.lblQrCaption.TabIndex = 6
        Me.lblQrCaption.Text = "Please use the customer's phone to scan this QR code."
        Me.lblQrCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblQrLine2
        '
        Me.lblQrLine2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQrLine2.Location = New System.Drawing.Point(3, 369)
        Me.lblQrLine2.Name = "lblQrLine2"
        Me.lblQrLine2.Size = New System.Drawing.Size(380, 24)
        Me.lblQrLine2.TabIndex = 2
        Me.lblQrLine2.Text = "Line 2 text"
        Me.lblQrLine2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblQrLine1
        '
        Me.lblQrLine1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQrLine1.Location = New System.Drawing.Point(3, 345)
        Me.lblQrLine1.Name = "lblQrLine1"
        Me.lblQrLine1.Size = New System.Drawing.Size(380, 24)
        Me.lblQrLine1.TabIndex = 1
        Me.lblQrLine1.Text = "Line 1 text"
        Me.lblQrLine1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'qcdQr
        '
        Me.qcdQr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qcdQr.Location = New System.Drawing.Point(3, 52)
        Me.qcdQr.Name = "qcdQr"
        Me.qcdQr.QrCodeData = "Blah blah blah"
        Me.qcdQr.Size = New System.Drawing.Size(380, 290)
        Me.qcdQr.TabIndex = 0
        '
        'pnlComms
        '
        Me.pnlComms.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlComms.Location = New System.Drawing.Point(796, 12)
        Me.pnlComms.Name = "pnlComms"
        Me.pnlComms.Size = New System.Drawing.Size(386, 525)
        Me.pnlComms.TabIndex = 1
        '
        'pnlComplete
        '
        Me.pnlComplete.Controls.Add(Me.TableLayoutPanel3)
        Me.pnlComplete.Location = New System.Drawing.Point(1580, 12)
        Me.pnlComplete.Name = "pnlComplete"
        Me.pnlComplete.Size = New System.Drawing.Size(386, 525)
        Me.pnlComplete.TabIndex = 7
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.lblCompleteText, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.abCompleteClose, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblCompleteCaption, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.pbCompleteIcon, 1, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 4
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(386, 525)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'lblCompleteText
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.lblCompleteText, 3)
        Me.lblCompleteText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCompleteText.Location = New System.Drawing.Point(0, 294)
        Me.lblCompleteText.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCompleteText.Name = "lblCompleteText"
        Me.lblCompleteText.Size = New System.Drawing.Size(386, 166)
        Me.lblCompleteText.TabIndex = 1
        Me.lblCompleteText.Text = "Completion text here."
        Me.lblCompleteText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'abCompleteClose
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.abCompleteClose, 3)
        Me.abCompleteClose.Dock = System.Windows.Forms.DockStyle.Fill
        Me.abCompleteClose.Location = New System.Drawing.Point(3, 463)
        Me.abCompleteClose.Name = "abCompleteClose"
        Me.abCompleteClose.Size = New System.Drawing.Size(380, 59)
        Me.abCompleteClose.TabIndex = 2
        Me.abCompleteClose.Text = "Close"
        '
        'lblCompleteCaption
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.lblCompleteCaption, 3)
        Me.lblCompleteCaption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCompleteCaption.Location = New System.Drawing.Point(3, 0)
        Me.lblCompleteCaption.Name = "lblCompleteCaption"
        Me.lblCompleteCaption.Size = New System.Drawing.Size(380, 166)
        Me.lblCompleteCaption.TabIndex = 0
        Me.lblCompleteCaption.Text = "Transaction Complete"
        Me.lblCompleteCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbCompleteIcon
        '
        Me.pbCompleteIcon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbCompleteIcon.Location = New System.Drawing.Point(129, 166)
        Me.pbCompleteIcon.Margin = New System.Windows.Forms.Padding(0)
        Me.pbCompleteIcon.Name = "pbCompleteIcon"
        Me.pbCompleteIcon.Size = New System.Drawing.Size(128, 128)
        Me.pbCompleteIcon.TabIndex = 3
        Me.pbCompleteIcon.TabStop = False
        '
        'frmTender
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1986, 555)
        Me.Controls.Add(Me.pnlComplete)
        Me.Controls.Add(Me.pnlComms)
        Me.Controls.Add(Me.pnlQuery)
        Me.Controls.Add(Me.pnlTender)
        Me.Controls.Add(Me.pnlQr)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTender"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rennovel Tender"
        Me.TopMost = True
        Me.pnlTender.ResumeLayout(False)
        Me.pnlTender.PerformLayout()
        Me.pnlQuery.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlQr.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.pnlComms.ResumeLayout(False)
        Me.pnlComplete.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.pbCompleteIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents qcdQr As QrCodeDisplay
    Private WithEvents pnlTender As System.Windows.Forms.Panel
    Private WithEvents txtTenderAmount As System.Windows.Forms.TextBox
    Private WithEvents pnlQuery As System.Windows.Forms.Panel
    Private WithEvents lblQueryCaption As System.Windows.Forms.Label
    Private WithEvents kKeypad As Keypad
    Private WithEvents pnlQr As System.Windows.Forms.Panel
    Friend WithEvents lblCommStatus As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents laComms As LoadingAnimation
    Friend WithEvents lblQueryText As System.Windows.Forms.Label
    Private WithEvents pnlComms As System.Windows.Forms.Panel
    Private WithEvents lblCommCaption As System.Windows.Forms.Label
    Friend WithEvents abQuery1 As ArrowButton
    Friend WithEvents abQuery2 As ArrowButton
    Friend WithEvents abTenderCancel As ArrowButton
    Friend WithEvents abQrCheck As ArrowButton
    Friend WithEvents lblQrLine2 As System.Windows.Forms.Label
    Friend WithEvents lblQrLine1 As System.Windows.Forms.Label
    Private WithEvents lblTenderCaption As System.Windows.Forms.Label
    Friend WithEvents abQrPrint As ArrowButton
    Friend WithEvents lblQrCaption As System.Windows.Forms.Label
    Friend WithEvents abQrEmail As ArrowButton
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents abQrAbort As ArrowButton
    Friend WithEvents abQrSms As ArrowButton
    Private WithEvents pnlComplete As System.Windows.Forms.Panel
    Friend WithEvents abCompleteClose As ArrowButton
    Friend WithEvents lblCompleteText As System.Windows.Forms.Label
    Private WithEvents lblCompleteCaption As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pbCompleteIcon As System.Windows.Forms.PictureBox
End Class
