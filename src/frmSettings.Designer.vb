<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.butOk = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.butAccounts = New System.Windows.Forms.Button()
        Me.gbLogin = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbTimeout = New System.Windows.Forms.GroupBox()
        Me.dtpTimeout = New System.Windows.Forms.DateTimePicker()
        Me.cbTimeoutMode = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gbAdminPassword = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAdminPassword2 = New System.Windows.Forms.TextBox()
        Me.txtAdminPassword1 = New System.Windows.Forms.TextBox()
        Me.cbAdminPassRequired = New System.Windows.Forms.CheckBox()
        Me.gbPrinting = New System.Windows.Forms.GroupBox()
        Me.lblPrintResult = New System.Windows.Forms.Label()
        Me.butTestPrint = New System.Windows.Forms.Button()
        Me.butPrinterSettings = New System.Windows.Forms.Button()
        Me.cbPrinter = New System.Windows.Forms.ComboBox()
        Me.lblPrintingPrinterLabel = New System.Windows.Forms.Label()
        Me.cbPrintingEnable = New System.Windows.Forms.CheckBox()
        Me.tcContainer = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.gbProxy = New System.Windows.Forms.GroupBox()
        Me.cmbProxyMethod = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.nudProxyPort = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtProxyHost = New System.Windows.Forms.TextBox()
        Me.cbUseProxy = New System.Windows.Forms.CheckBox()
        Me.gbCustQr = New System.Windows.Forms.GroupBox()
        Me.butCustQrShowHide = New System.Windows.Forms.Button()
        Me.cbCustQrEnable = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.butEmailTest = New System.Windows.Forms.Button()
        Me.txtEmailFrom = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtEmailPassword = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtEmailUsername = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbEmailSsl = New System.Windows.Forms.CheckBox()
        Me.nudEmailPort = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtEmailServer = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.gbLogin.SuspendLayout()
        Me.gbTimeout.SuspendLayout()
        Me.gbAdminPassword.SuspendLayout()
        Me.gbPrinting.SuspendLayout()
        Me.tcContainer.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.gbProxy.SuspendLayout()
        CType(Me.nudProxyPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCustQr.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.nudEmailPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.Location = New System.Drawing.Point(360, 589)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(75, 23)
        Me.butOk.TabIndex = 1
        Me.butOk.Text = "&OK"
        Me.butOk.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(441, 589)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Currently logged in as:"
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(140, 16)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(113, 13)
        Me.lblUsername.TabIndex = 1
        Me.lblUsername.Text = "Nobody! Please log in."
        '
        'butAccounts
        '
        Me.butAccounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butAccounts.Location = New System.Drawing.Point(403, 41)
        Me.butAccounts.Name = "butAccounts"
        Me.butAccounts.Size = New System.Drawing.Size(75, 23)
        Me.butAccounts.TabIndex = 2
        Me.butAccounts.Text = "Accounts..."
        Me.butAccounts.UseVisualStyleBackColor = True
        '
        'gbLogin
        '
        Me.gbLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbLogin.Controls.Add(Me.Label1)
        Me.gbLogin.Controls.Add(Me.butAccounts)
        Me.gbLogin.Controls.Add(Me.lblUsername)
        Me.gbLogin.Location = New System.Drawing.Point(6, 6)
        Me.gbLogin.Name = "gbLogin"
        Me.gbLogin.Size = New System.Drawing.Size(484, 70)
        Me.gbLogin.TabIndex = 0
        Me.gbLogin.TabStop = False
        Me.gbLogin.Text = "Account"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Time-out time (minutes:seconds):"
        '
        'gbTimeout
        '
        Me.gbTimeout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTimeout.Controls.Add(Me.dtpTimeout)
        Me.gbTimeout.Controls.Add(Me.cbTimeoutMode)
        Me.gbTimeout.Controls.Add(Me.Label3)
        Me.gbTimeout.Controls.Add(Me.Label2)
        Me.gbTimeout.Location = New System.Drawing.Point(6, 317)
        Me.gbTimeout.Name = "gbTimeout"
        Me.gbTimeout.Size = New System.Drawing.Size(484, 72)
        Me.gbTimeout.TabIndex = 3
        Me.gbTimeout.TabStop = False
        Me.gbTimeout.Text = "Operator Time-Out"
        '
        'dtpTimeout
        '
        Me.dtpTimeout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpTimeout.CustomFormat = "mm:ss"
        Me.dtpTimeout.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTimeout.Location = New System.Drawing.Point(190, 46)
        Me.dtpTimeout.Name = "dtpTimeout"
        Me.dtpTimeout.ShowUpDown = True
        Me.dtpTimeout.Size = New System.Drawing.Size(288, 20)
        Me.dtpTimeout.TabIndex = 3
        Me.dtpTimeout.Value = New Date(2017, 1, 17, 0, 0, 0, 0)
        '
        'cbTimeoutMode
        '
        Me.cbTimeoutMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTimeoutMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTimeoutMode.FormattingEnabled = True
        Me.cbTimeoutMode.Items.AddRange(New Object() {"Do not time-out", "Require PIN after timeout", "Require PIN always"})
        Me.cbTimeoutMode.Location = New System.Drawing.Point(190, 19)
        Me.cbTimeoutMode.Name = "cbTimeoutMode"
        Me.cbTimeoutMode.Size = New System.Drawing.Size(288, 21)
        Me.cbTimeoutMode.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Time-out mode:"
        '
        'gbAdminPassword
        '
        Me.gbAdminPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAdminPassword.Controls.Add(Me.Label4)
        Me.gbAdminPassword.Controls.Add(Me.Label5)
        Me.gbAdminPassword.Controls.Add(Me.txtAdminPassword2)
        Me.gbAdminPassword.Controls.Add(Me.txtAdminPassword1)
        Me.gbAdminPassword.Controls.Add(Me.cbAdminPassRequired)
        Me.gbAdminPassword.Location = New System.Drawing.Point(6, 395)
        Me.gbAdminPassword.Name = "gbAdminPassword"
        Me.gbAdminPassword.Size = New System.Drawing.Size(484, 97)
        Me.gbAdminPassword.TabIndex = 4
        Me.gbAdminPassword.TabStop = False
        Me.gbAdminPassword.Text = "Administrator Password"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Admin Password:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Admin Password (again):"
        '
        'txtAdminPassword2
        '
        Me.txtAdminPassword2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdminPassword2.Location = New System.Drawing.Point(190, 71)
        Me.txtAdminPassword2.Name = "txtAdminPassword2"
        Me.txtAdminPassword2.Size = New System.Drawing.Size(288, 20)
        Me.txtAdminPassword2.TabIndex = 4
        Me.txtAdminPassword2.UseSystemPasswordChar = True
        '
        'txtAdminPassword1
        '
        Me.txtAdminPassword1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdminPassword1.Location = New System.Drawing.Point(190, 45)
        Me.txtAdminPassword1.Name = "txtAdminPassword1"
        Me.txtAdminPassword1.Size = New System.Drawing.Size(288, 20)
        Me.txtAdminPassword1.TabIndex = 2
        Me.txtAdminPassword1.UseSystemPasswordChar = True
        '
        'cbAdminPassRequired
        '
        Me.cbAdminPassRequired.AutoSize = True
        Me.cbAdminPassRequired.Checked = True
        Me.cbAdminPassRequired.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAdminPassRequired.Location = New System.Drawing.Point(6, 19)
        Me.cbAdminPassRequired.Name = "cbAdminPassRequired"
        Me.cbAdminPassRequired.Size = New System.Drawing.Size(251, 17)
        Me.cbAdminPassRequired.TabIndex = 0
        Me.cbAdminPassRequired.Text = "Require administrator password to open settings"
        Me.cbAdminPassRequired.UseVisualStyleBackColor = True
        '
        'gbPrinting
        '
        Me.gbPrinting.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbPrinting.Controls.Add(Me.lblPrintResult)
        Me.gbPrinting.Controls.Add(Me.butTestPrint)
        Me.gbPrinting.Controls.Add(Me.butPrinterSettings)
        Me.gbPrinting.Controls.Add(Me.cbPrinter)
        Me.gbPrinting.Controls.Add(Me.lblPrintingPrinterLabel)
        Me.gbPrinting.Controls.Add(Me.cbPrintingEnable)
        Me.gbPrinting.Location = New System.Drawing.Point(6, 213)
        Me.gbPrinting.Name = "gbPrinting"
        Me.gbPrinting.Size = New System.Drawing.Size(484, 98)
        Me.gbPrinting.TabIndex = 2
        Me.gbPrinting.TabStop = False
        Me.gbPrinting.Text = "Printing"
        '
        'lblPrintResult
        '
        Me.lblPrintResult.Location = New System.Drawing.Point(6, 69)
        Me.lblPrintResult.Name = "lblPrintResult"
        Me.lblPrintResult.Size = New System.Drawing.Size(304, 26)
        Me.lblPrintResult.TabIndex = 3
        '
        'butTestPrint
        '
        Me.butTestPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butTestPrint.Location = New System.Drawing.Point(316, 69)
        Me.butTestPrint.Name = "butTestPrint"
        Me.butTestPrint.Size = New System.Drawing.Size(81, 23)
        Me.butTestPrint.TabIndex = 4
        Me.butTestPrint.Text = "&Test print"
        Me.butTestPrint.UseVisualStyleBackColor = True
        '
        'butPrinterSettings
        '
        Me.butPrinterSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butPrinterSettings.Location = New System.Drawing.Point(403, 69)
        Me.butPrinterSettings.Name = "butPrinterSettings"
        Me.butPrinterSettings.Size = New System.Drawing.Size(75, 23)
        Me.butPrinterSettings.TabIndex = 5
        Me.butPrinterSettings.Text = "Settings..."
        Me.butPrinterSettings.UseVisualStyleBackColor = True
        '
        'cbPrinter
        '
        Me.cbPrinter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPrinter.FormattingEnabled = True
        Me.cbPrinter.Location = New System.Drawing.Point(190, 42)
        Me.cbPrinter.Name = "cbPrinter"
        Me.cbPrinter.Size = New System.Drawing.Size(288, 21)
        Me.cbPrinter.TabIndex = 2
        '
        'lblPrintingPrinterLabel
        '
        Me.lblPrintingPrinterLabel.AutoSize = True
        Me.lblPrintingPrinterLabel.Location = New System.Drawing.Point(17, 45)
        Me.lblPrintingPrinterLabel.Name = "lblPrintingPrinterLabel"
        Me.lblPrintingPrinterLabel.Size = New System.Drawing.Size(40, 13)
        Me.lblPrintingPrinterLabel.TabIndex = 1
        Me.lblPrintingPrinterLabel.Text = "Printer:"
        '
        'cbPrintingEnable
        '
        Me.cbPrintingEnable.AutoSize = True
        Me.cbPrintingEnable.Checked = True
        Me.cbPrintingEnable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPrintingEnable.Location = New System.Drawing.Point(6, 19)
        Me.cbPrintingEnable.Name = "cbPrintingEnable"
        Me.cbPrintingEnable.Size = New System.Drawing.Size(98, 17)
        Me.cbPrintingEnable.TabIndex = 0
        Me.cbPrintingEnable.Text = "Print QR codes"
        Me.cbPrintingEnable.UseVisualStyleBackColor = True
        '
        'tcContainer
        '
        Me.tcContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcContainer.Controls.Add(Me.TabPage1)
        Me.tcContainer.Controls.Add(Me.TabPage2)
        Me.tcContainer.Location = New System.Drawing.Point(12, 12)
        Me.tcContainer.Name = "tcContainer"
        Me.tcContainer.SelectedIndex = 0
        Me.tcContainer.Size = New System.Drawing.Size(504, 571)
        Me.tcContainer.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.gbProxy)
        Me.TabPage1.Controls.Add(Me.gbCustQr)
        Me.TabPage1.Controls.Add(Me.gbLogin)
        Me.TabPage1.Controls.Add(Me.gbPrinting)
        Me.TabPage1.Controls.Add(Me.gbTimeout)
        Me.TabPage1.Controls.Add(Me.gbAdminPassword)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(496, 545)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'gbProxy
        '
        Me.gbProxy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbProxy.Controls.Add(Me.cmbProxyMethod)
        Me.gbProxy.Controls.Add(Me.Label13)
        Me.gbProxy.Controls.Add(Me.nudProxyPort)
        Me.gbProxy.Controls.Add(Me.Label11)
        Me.gbProxy.Controls.Add(Me.Label12)
        Me.gbProxy.Controls.Add(Me.txtProxyHost)
        Me.gbProxy.Controls.Add(Me.cbUseProxy)
        Me.gbProxy.Location = New System.Drawing.Point(6, 82)
        Me.gbProxy.Name = "gbProxy"
        Me.gbProxy.Size = New System.Drawing.Size(484, 125)
        Me.gbProxy.TabIndex = 1
        Me.gbProxy.TabStop = False
        Me.gbProxy.Text = "Proxy Settings"
        '
        'cmbProxyMethod
        '
        Me.cmbProxyMethod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbProxyMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProxyMethod.FormattingEnabled = True
        Me.cmbProxyMethod.Items.AddRange(New Object() {"Manual Proxy", "Use System Proxy Settings"})
        Me.cmbProxyMethod.Location = New System.Drawing.Point(190, 46)
        Me.cmbProxyMethod.Name = "cmbProxyMethod"
        Me.cmbProxyMethod.Size = New System.Drawing.Size(288, 21)
        Me.cmbProxyMethod.TabIndex = 6
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(23, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 13)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Proxy Mode:"
        '
        'nudProxyPort
        '
        Me.nudProxyPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudProxyPort.Enabled = False
        Me.nudProxyPort.Location = New System.Drawing.Point(190, 99)
        Me.nudProxyPort.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.nudProxyPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudProxyPort.Name = "nudProxyPort"
        Me.nudProxyPort.Size = New System.Drawing.Size(288, 20)
        Me.nudProxyPort.TabIndex = 4
        Me.nudProxyPort.Value = New Decimal(New Integer() {8080, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(23, 76)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Proxy Host/IP:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(23, 101)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Proxy Port:"
        '
        'txtProxyHost
        '
        Me.txtProxyHost.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProxyHost.Enabled = False
        Me.txtProxyHost.Location = New System.Drawing.Point(190, 73)
        Me.txtProxyHost.Name = "txtProxyHost"
        Me.txtProxyHost.Size = New System.Drawing.Size(288, 20)
        Me.txtProxyHost.TabIndex = 2
        '
        'cbUseProxy
        '
        Me.cbUseProxy.AutoSize = True
        Me.cbUseProxy.Location = New System.Drawing.Point(6, 19)
        Me.cbUseProxy.Name = "cbUseProxy"
        Me.cbUseProxy.Size = New System.Drawing.Size(117, 17)
        Me.cbUseProxy.TabIndex = 0
        Me.cbUseProxy.Text = "Use a Proxy Server"
        Me.cbUseProxy.UseVisualStyleBackColor = True
        '
        'gbCustQr
        '
        Me.gbCustQr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCustQr.Controls.Add(Me.butCustQrShowHide)
        Me.gbCustQr.Controls.Add(Me.cbCustQrEnable)
        Me.gbCustQr.Location = New System.Drawing.Point(6, 498)
        Me.gbCustQr.Name = "gbCustQr"
        Me.gbCustQr.Size = New System.Drawing.Size(484, 42)
        Me.gbCustQr.TabIndex = 5
        Me.gbCustQr.TabStop = False
        Me.gbCustQr.Text = "Customer QR Display"
        '
        'butCustQrShowHide
        '
        Me.butCustQrShowHide.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCustQrShowHide.Location = New System.Drawing.Point(403, 13)
        Me.butCustQrShowHide.Name = "butCustQrShowHide"
        Me.butCustQrShowHide.Size = New System.Drawing.Size(75, 23)
        Me.butCustQrShowHide.TabIndex = 1
        Me.butCustQrShowHide.Text = "Show"
        Me.butCustQrShowHide.UseVisualStyleBackColor = True
        '
        'cbCustQrEnable
        '
        Me.cbCustQrEnable.AutoSize = True
        Me.cbCustQrEnable.Checked = True
        Me.cbCustQrEnable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCustQrEnable.Location = New System.Drawing.Point(6, 19)
        Me.cbCustQrEnable.Name = "cbCustQrEnable"
        Me.cbCustQrEnable.Size = New System.Drawing.Size(162, 17)
        Me.cbCustQrEnable.TabIndex = 0
        Me.cbCustQrEnable.Text = "Enable Customer QR Display"
        Me.cbCustQrEnable.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.butEmailTest)
        Me.TabPage2.Controls.Add(Me.txtEmailFrom)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.txtEmailPassword)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.txtEmailUsername)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.cbEmailSsl)
        Me.TabPage2.Controls.Add(Me.nudEmailPort)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.txtEmailServer)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(496, 545)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "E-Mail"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'butEmailTest
        '
        Me.butEmailTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butEmailTest.Location = New System.Drawing.Point(415, 159)
        Me.butEmailTest.Name = "butEmailTest"
        Me.butEmailTest.Size = New System.Drawing.Size(75, 23)
        Me.butEmailTest.TabIndex = 11
        Me.butEmailTest.Text = "Test"
        Me.butEmailTest.UseVisualStyleBackColor = True
        '
        'txtEmailFrom
        '
        Me.txtEmailFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailFrom.Location = New System.Drawing.Point(196, 133)
        Me.txtEmailFrom.Name = "txtEmailFrom"
        Me.txtEmailFrom.Size = New System.Drawing.Size(294, 20)
        Me.txtEmailFrom.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "E-Mail From:"
        '
        'txtEmailPassword
        '
        Me.txtEmailPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailPassword.Location = New System.Drawing.Point(196, 107)
        Me.txtEmailPassword.Name = "txtEmailPassword"
        Me.txtEmailPassword.Size = New System.Drawing.Size(294, 20)
        Me.txtEmailPassword.TabIndex = 8
        Me.txtEmailPassword.UseSystemPasswordChar = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 110)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "E-Mail Password:"
        '
        'txtEmailUsername
        '
        Me.txtEmailUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailUsername.Location = New System.Drawing.Point(196, 81)
        Me.txtEmailUsername.Name = "txtEmailUsername"
        Me.txtEmailUsername.Size = New System.Drawing.Size(294, 20)
        Me.txtEmailUsername.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "E-Mail Username:"
        '
        'cbEmailSsl
        '
        Me.cbEmailSsl.AutoSize = True
        Me.cbEmailSsl.Location = New System.Drawing.Point(196, 58)
        Me.cbEmailSsl.Name = "cbEmailSsl"
        Me.cbEmailSsl.Size = New System.Drawing.Size(68, 17)
        Me.cbEmailSsl.TabIndex = 4
        Me.cbEmailSsl.Text = "Use SSL"
        Me.cbEmailSsl.UseVisualStyleBackColor = True
        '
        'nudEmailPort
        '
        Me.nudEmailPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudEmailPort.Location = New System.Drawing.Point(196, 32)
        Me.nudEmailPort.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.nudEmailPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudEmailPort.Name = "nudEmailPort"
        Me.nudEmailPort.Size = New System.Drawing.Size(294, 20)
        Me.nudEmailPort.TabIndex = 3
        Me.nudEmailPort.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "E-Mail Port:"
        '
        'txtEmailServer
        '
        Me.txtEmailServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailServer.Location = New System.Drawing.Point(196, 6)
        Me.txtEmailServer.Name = "txtEmailServer"
        Me.txtEmailServer.Size = New System.Drawing.Size(294, 20)
        Me.txtEmailServer.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "E-Mail Server:"
        '
        'frmSettings
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(528, 624)
        Me.Controls.Add(Me.tcContainer)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rennovel Settings"
        Me.TopMost = True
        Me.gbLogin.ResumeLayout(False)
        Me.gbLogin.PerformLayout()
        Me.gbTimeout.ResumeLayout(False)
        Me.gbTimeout.PerformLayout()
        Me.gbAdminPassword.ResumeLayout(False)
        Me.gbAdminPassword.PerformLayout()
        Me.gbPrinting.ResumeLayout(False)
        Me.gbPrinting.PerformLayout()
        Me.tcContainer.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.gbProxy.ResumeLayout(False)
        Me.gbProxy.PerformLayout()
        CType(Me.nudProxyPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCustQr.ResumeLayout(False)
        Me.gbCustQr.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.nudEmailPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents butOk As Button
    Private WithEvents butCancel As Button
    Friend WithEvents butAccounts As System.Windows.Forms.Button
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbLogin As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gbTimeout As System.Windows.Forms.GroupBox
    Friend WithEvents cbTimeoutMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpTimeout As System.Windows.Forms.DateTimePicker
    Friend WithEvents gbAdminPassword As System.Windows.Forms.GroupBox
    Friend WithEvents cbAdminPassRequired As System.Windows.Forms.CheckBox
    Friend WithEvents txtAdminPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAdminPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents gbPrinting As System.Windows.Forms.GroupBox
    Friend WithEvents cbPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents lblPrintingPrinterLabel As System.Windows.Forms.Label
    Friend WithEvents cbPrintingEnable As System.Windows.Forms.CheckBox
    Friend WithEvents tcContainer As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cbEmailSsl As System.Windows.Forms.CheckBox
    Friend WithEvents nudEmailPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtEmailServer As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEmailFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtEmailPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtEmailUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents butEmailTest As System.Windows.Forms.Button
    Friend WithEvents gbCustQr As System.Windows.Forms.GroupBox
    Friend WithEvents cbCustQrEnable As System.Windows.Forms.CheckBox
    Friend WithEvents butCustQrShowHide As System.Windows.Forms.Button
    Friend WithEvents butPrinterSettings As System.Windows.Forms.Button
    Private WithEvents butTestPrint As System.Windows.Forms.Button
    Friend WithEvents lblPrintResult As System.Windows.Forms.Label
    Friend WithEvents gbProxy As System.Windows.Forms.GroupBox
    Friend WithEvents nudProxyPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtProxyHost As TextBox
    Friend WithEvents cbUseProxy As CheckBox
    Friend WithEvents cmbProxyMethod As ComboBox
    Friend WithEvents Label13 As Label
End Class
