<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMobileNumber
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMobileNumber))
        Me.txtMobileNumber = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlMobileEntry = New System.Windows.Forms.Panel()
        Me.abCancel = New RennoVel.ArrowButton()
        Me.kpKeypad = New RennoVel.Keypad()
        Me.pnlMobileEntry.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMobileNumber
        '
        Me.txtMobileNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMobileNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.txtMobileNumber.Location = New System.Drawing.Point(3, 33)
        Me.txtMobileNumber.Name = "txtMobileNumber"
        Me.txtMobileNumber.Size = New System.Drawing.Size(380, 38)
        Me.txtMobileNumber.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(386, 30)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Please enter the customer's mobile number."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlMobileEntry
        '
        Me.pnlMobileEntry.Controls.Add(Me.abCancel)
        Me.pnlMobileEntry.Controls.Add(Me.lblStatus)
        Me.pnlMobileEntry.Controls.Add(Me.txtMobileNumber)
        Me.pnlMobileEntry.Controls.Add(Me.kpKeypad)
        Me.pnlMobileEntry.Location = New System.Drawing.Point(12, 12)
        Me.pnlMobileEntry.Name = "pnlMobileEntry"
        Me.pnlMobileEntry.Size = New System.Drawing.Size(386, 525)
        Me.pnlMobileEntry.TabIndex = 0
        '
        'abCancel
        '
        Me.abCancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.abCancel.ButtonTextColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.abCancel.Location = New System.Drawing.Point(3, 464)
        Me.abCancel.Name = "abCancel"
        Me.abCancel.Size = New System.Drawing.Size(380, 58)
        Me.abCancel.TabIndex = 3
        Me.abCancel.Text = "Cancel"
        '
        'kpKeypad
        '
        Me.kpKeypad.EnableBackspace = True
        Me.kpKeypad.EnableClear = True
        Me.kpKeypad.EnableDecimal = False
        Me.kpKeypad.EnableDoubleZero = False
        Me.kpKeypad.EnableEnter = True
        Me.kpKeypad.Location = New System.Drawing.Point(3, 77)
        Me.kpKeypad.Name = "kpKeypad"
        Me.kpKeypad.Size = New System.Drawing.Size(380, 381)
        Me.kpKeypad.TabIndex = 2
        Me.kpKeypad.TargetTextBox = Me.txtMobileNumber
        '
        'frmMobileNumber
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(410, 549)
        Me.Controls.Add(Me.pnlMobileEntry)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMobileNumber"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter Mobile Number"
        Me.pnlMobileEntry.ResumeLayout(False)
        Me.pnlMobileEntry.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents kpKeypad As Keypad
    Private WithEvents txtMobileNumber As TextBox
    Private WithEvents lblStatus As Label
    Friend WithEvents pnlMobileEntry As Panel
    Friend WithEvents abCancel As ArrowButton
    Private WithEvents m_bwComms As New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}
End Class
