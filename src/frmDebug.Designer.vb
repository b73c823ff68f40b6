<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebug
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
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.butSendEarnEmail = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.butSettings = New System.Windows.Forms.Button()
        Me.butSendEarnText = New System.Windows.Forms.Button()
        Me.txtMobile = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.butSendSpendText = New System.Windows.Forms.Button()
        Me.butSendSpendEmail = New System.Windows.Forms.Button()
        Me.lblBalance = New System.Windows.Forms.Label()
        Me.butSendInvoiceEmail = New System.Windows.Forms.Button()
        Me.butViewTemplateFiles = New System.Windows.Forms.Button()
        Me.butViewSpendVoucherV2 = New System.Windows.Forms.Button()
        Me.butViewEarnVoucherV2 = New System.Windows.Forms.Button()
        Me.butPrintSpendVoucherV2 = New System.Windows.Forms.Button()
        Me.butPrintEarnVoucherV2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(98, 43)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(580, 20)
        Me.txtEmail.TabIndex = 0
        Me.txtEmail.Text = "tester@mail.example"
        '
        'butSendEarnEmail
        '
        Me.butSendEarnEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butSendEarnEmail.Location = New System.Drawing.Point(12, 389)
        Me.butSendEarnEmail.Name = "butSendEarnEmail"
        Me.butSendEarnEmail.Size = New System.Drawing.Size(162, 23)
        Me.butSendEarnEmail.TabIndex = 1
        Me.butSendEarnEmail.Text = "Send Earn Email"
        Me.butSendEarnEmail.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "E-Mail Address:"
        '
        'butSettings
        '
        Me.butSettings.Location = New System.Drawing.Point(12, 12)
        Me.butSettings.Name = "butSettings"
        Me.butSettings.Size = New System.Drawing.Size(75, 23)
        Me.butSettings.TabIndex = 2
        Me.butSettings.Text = "Settings..."
        Me.butSettings.UseVisualStyleBackColor = True
        '
        'butSendEarnText
        '
        Me.butSendEarnText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butSendEarnText.Location = New System.Drawing.Point(180, 389)
        Me.butSendEarnText.Name = "butSendEarnText"
        Me.butSendEarnText.Size = New System.Drawing.Size(162, 23)
        Me.butSendEarnText.TabIndex = 3
        Me.butSendEarnText.Text = "Send Earn Text"
        Me.butSendEarnText.UseVisualStyleBackColor = True
        '
        'txtMobile
        '
        Me.txtMobile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMobile.Location = New System.Drawing.Point(98, 69)
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(580, 20)
        Me.txtMobile.TabIndex = 4
        Me.txtMobile.Text = "0400000000"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Mobile:"
        '
        'butSendSpendText
        '
        Me.butSendSpendText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butSendSpendText.Location = New System.Drawing.Point(180, 418)
        Me.butSendSpendText.Name = "butSendSpendText"
        Me.butSendSpendText.Size = New System.Drawing.Size(162, 23)
        Me.butSendSpendText.TabIndex = 7
        Me.butSendSpendText.Text = "Send Spend Text"
        Me.butSendSpendText.UseVisualStyleBackColor = True
        '
        'butSendSpendEmail
        '
        Me.butSendSpendEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butSendSpendEmail.Location = New System.Drawing.Point(12, 418)
        Me.butSendSpendEmail.Name = "butSendSpendEmail"
        Me.butSendSpendEmail.Size = New System.Drawing.Size(162, 23)
        Me.butSendSpendEmail.TabIndex = 6
        Me.butSendSpendEmail.Text = "Send Spend Email"
        Me.butSendSpendEmail.UseVisualStyleBackColor = True
        '
        'lblBalance
        '
        Me.lblBalance.AutoSize = True
        Me.lblBalance.Location = New System.Drawing.Point(95, 12)
        Me.lblBalance.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(102, 13)
        Me.lblBalance.TabIndex = 10
        Me.lblBalance.Text = "Current balance: {0}"
        Me.lblBalance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'butSendInvoiceEmail
        '
        Me.butSendInvoiceEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butSendInvoiceEmail.Location = New System.Drawing.Point(12, 360)
        Me.butSendInvoiceEmail.Name = "butSendInvoiceEmail"
        Me.butSendInvoiceEmail.Size = New System.Drawing.Size(162, 23)
        Me.butSendInvoiceEmail.TabIndex = 11
        Me.butSendInvoiceEmail.Text = "Send Invoice Email"
        Me.butSendInvoiceEmail.UseVisualStyleBackColor = True
        '
        'butViewTemplateFiles
        '
        Me.butViewTemplateFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butViewTemplateFiles.Location = New System.Drawing.Point(12, 331)
        Me.butViewTemplateFiles.Name = "butViewTemplateFiles"
        Me.butViewTemplateFiles.Size = New System.Drawing.Size(162, 23)
        Me.butViewTemplateFiles.TabIndex = 14
        Me.butViewTemplateFiles.Text = "View Template Files"
        Me.butViewTemplateFiles.UseVisualStyleBackColor = True
        '
        'butViewSpendVoucherV2
        '
        Me.butViewSpendVoucherV2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butViewSpendVoucherV2.Location = New System.Drawing.Point(516, 418)
        Me.butViewSpendVoucherV2.Name = "butViewSpendVoucherV2"
        Me.butViewSpendVoucherV2.Size = New System.Drawing.Size(162, 23)
        Me.butViewSpendVoucherV2.TabIndex = 16
        Me.butViewSpendVoucherV2.Text = "View Spend Voucher V2"
        Me.butViewSpendVoucherV2.UseVisualStyleBackColor = True
        '
        'butViewEarnVoucherV2
        '
        Me.butViewEarnVoucherV2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butViewEarnVoucherV2.Location = New System.Drawing.Point(516, 389)
        Me.butViewEarnVoucherV2.Name = "butViewEarnVoucherV2"
        Me.butViewEarnVoucherV2.Size = New System.Drawing.Size(162, 23)
        Me.butViewEarnVoucherV2.TabIndex = 15
        Me.butViewEarnVoucherV2.Text = "View Earn Voucher V2"
        Me.butViewEarnVoucherV2.UseVisualStyleBackColor = True
        '
        'butPrintSpendVoucherV2
        '
        Me.butPrintSpendVoucherV2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butPrintSpendVoucherV2.Location = New System.Drawing.Point(348, 418)
        Me.butPrintSpendVoucherV2.Name = "butPrintSpendVoucherV2"
        Me.butPrintSpendVoucherV2.Size = New System.Drawing.Size(162, 23)
        Me.butPrintSpendVoucherV2.TabIndex = 18
        Me.butPrintSpendVoucherV2.Text = "Print Spend Voucher V2"
        Me.butPrintSpendVoucherV2.UseVisualStyleBackColor = True
        '
        'butPrintEarnVoucherV2
        '
        Me.butPrintEarnVoucherV2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butPrintEarnVoucherV2.Location = New System.Drawing.Point(348, 389)
        Me.butPrintEarnVoucherV2.Name = "butPrintEarnVoucherV2"
        Me.butPrintEarnVoucherV2.Size = New System.Drawing.Size(162, 23)
        Me.butPrintEarnVoucherV2.TabIndex = 17
        Me.butPrintEarnVoucherV2.Text = "Print Earn Voucher V2"
        Me.butPrintEarnVoucherV2.UseVisualStyleBackColor = True
        '
        'frmDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(690, 453)
        Me.Controls.Add(Me.butPrintSpendVoucherV2)
        Me.Controls.Add(Me.butPrintEarnVoucherV2)
        Me.Controls.Add(Me.butViewSpendVoucherV2)
        Me.Controls.Add(Me.butViewEarnVoucherV2)
        Me.Controls.Add(Me.butViewTemplateFiles)
        Me.Controls.Add(Me.butSendInvoiceEmail)
        Me.Controls.Add(Me.lblBalance)
        Me.Controls.Add(Me.butSendSpendText)
        Me.Controls.Add(Me.butSendSpendEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMobile)
        Me.Controls.Add(Me.butSendEarnText)
        Me.Controls.Add(Me.butSendEarnEmail)
        Me.Controls.Add(Me.butSettings)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEmail)
        Me.Name = "frmDebug"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Debug"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents butSendEarnEmail As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents butSettings As System.Windows.Forms.Button
    Friend WithEvents butSendEarnText As System.Windows.Forms.Button
    Friend WithEvents txtMobile As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents butSendSpendText As System.Windows.Forms.Button
    Friend WithEvents butSendSpendEmail As System.Windows.Forms.Button
    Friend WithEvents lblBalance As System.Windows.Forms.Label
    Friend WithEvents butSendInvoiceEmail As System.Windows.Forms.Button
    Friend WithEvents butViewTemplateFiles As System.Windows.Forms.Button
    Friend WithEvents butViewSpendVoucherV2 As System.Windows.Forms.Button
    Friend WithEvents butViewEarnVoucherV2 As System.Windows.Forms.Button
    Friend WithEvents butPrintSpendVoucherV2 As System.Windows.Forms.Button
    Friend WithEvents butPrintEarnVoucherV2 As System.Windows.Forms.Button
End Class
