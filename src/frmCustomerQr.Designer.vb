<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomerQr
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
        Me.qcdQrCode = New RennoVel.QrCodeDisplay
        Me.lblQrLine2 = New System.Windows.Forms.Label
        Me.lblQrLine1 = New System.Windows.Forms.Label
        Me.tlpLayout = New System.Windows.Forms.TableLayoutPanel
        Me.tlpLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'qcdQrCode
        '
        Me.qcdQrCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.qcdQrCode.Location = New System.Drawing.Point(4, 4)
        Me.qcdQrCode.Margin = New System.Windows.Forms.Padding(4)
        Me.qcdQrCode.Name = "qcdQrCode"
        Me.qcdQrCode.QrCodeData = ""
        Me.qcdQrCode.Size = New System.Drawing.Size(504, 456)
        Me.qcdQrCode.TabIndex = 0
        '
        'lblQrLine2
        '
        Me.lblQrLine2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblQrLine2.Location = New System.Drawing.Point(3, 488)
        Me.lblQrLine2.Name = "lblQrLine2"
        Me.lblQrLine2.Size = New System.Drawing.Size(506, 24)
        Me.lblQrLine2.TabIndex = 4
        Me.lblQrLine2.Text = "Line 2 text"
        Me.lblQrLine2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblQrLine1
        '
        Me.lblQrLine1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblQrLine1.Location = New System.Drawing.Point(3, 464)
        Me.lblQrLine1.Name = "lblQrLine1"
        Me.lblQrLine1.Size = New System.Drawing.Size(506, 24)
        Me.lblQrLine1.TabIndex = 3
        Me.lblQrLine1.Text = "Line 1 text"
        Me.lblQrLine1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tlpLayout
        '
        Me.tlpLayout.ColumnCount = 1
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLayout.Controls.Add(Me.lblQrLine2, 0, 2)
        Me.tlpLayout.Controls.Add(Me.qcdQrCode, 0, 0)
        Me.tlpLayout.Controls.Add(Me.lblQrLine1, 0, 1)
        Me.tlpLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLayout.Location = New System.Drawing.Point(0, 0)
        Me.tlpLayout.Name = "tlpLayout"
        Me.tlpLayout.RowCount = 3
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpLayout.Size = New System.Drawing.Size(512, 512)
        Me.tlpLayout.TabIndex = 5
        '
        'frmCustomerQr
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(512, 512)
        Me.ControlBox = False
        Me.Controls.Add(Me.tlpLayout)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomerQr"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Customer QR"
        Me.TopMost = True
        Me.tlpLayout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblQrLine2 As System.Windows.Forms.Label
    Private WithEvents lblQrLine1 As System.Windows.Forms.Label
    Private WithEvents tlpLayout As System.Windows.Forms.TableLayoutPanel
    Private WithEvents qcdQrCode As RennoVel.QrCodeDisplay
End Class
