<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSwitch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSwitch))
        Me.ibEarnPoints = New ImageButton
        Me.ibSpendPoints = New ImageButton
        Me.tlpLayout = New System.Windows.Forms.TableLayoutPanel
        Me.lblBalance = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMerchant = New System.Windows.Forms.Label
        Me.tlpLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'ibEarnPoints
        '
        Me.ibEarnPoints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ibEarnPoints.Image = Global.RennoVel.My.Resources.Resources.EarnPoints
        Me.ibEarnPoints.Location = New System.Drawing.Point(294, 56)
        Me.ibEarnPoints.Margin = New System.Windows.Forms.Padding(0)
        Me.ibEarnPoints.Name = "ibEarnPoints"
        Me.ibEarnPoints.Size = New System.Drawing.Size(295, 256)
        Me.ibEarnPoints.TabIndex = 2
        Me.ibEarnPoints.Text = "PAY WITH CASH / CARD"
        '
        'ibSpendPoints
        '
        Me.ibSpendPoints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ibSpendPoints.Image = Global.RennoVel.My.Resources.Resources.SpendPoints
        Me.ibSpendPoints.Location = New System.Drawing.Point(0, 56)
        Me.ibSpendPoints.Margin = New System.Windows.Forms.Padding(0)
        Me.ibSpendPoints.Name = "ibSpendPoints"
        Me.ibSpendPoints.Size = New System.Drawing.Size(294, 256)
        Me.ibSpendPoints.TabIndex = 1
        Me.ibSpendPoints.Text = "PAY WITH LOYALTY POINTS"
        '
        'tlpLayout
        '
        Me.tlpLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tlpLayout.ColumnCount = 2
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLayout.Controls.Add(Me.lblBalance, 0, 3)
        Me.tlpLayout.Controls.Add(Me.Label1, 0, 1)
        Me.tlpLayout.Controls.Add(Me.ibEarnPoints, 1, 2)
        Me.tlpLayout.Controls.Add(Me.ibSpendPoints, 0, 2)
        Me.tlpLayout.Controls.Add(Me.lblMerchant, 0, 0)
        Me.tlpLayout.Location = New System.Drawing.Point(12, 12)
        Me.tlpLayout.Name = "tlpLayout"
        Me.tlpLayout.RowCount = 4
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpLayout.Size = New System.Drawing.Size(589, 336)
        Me.tlpLayout.TabIndex = 0
        '
        'lblBalance
        '
        Me.lblBalance.AutoSize = True
        Me.tlpLayout.SetColumnSpan(Me.lblBalance, 2)
        Me.lblBalance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBalance.Location = New System.Drawing.Point(0, 312)
        Me.lblBalance.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(589, 24)
        Me.lblBalance.TabIndex = 3
        Me.lblBalance.Text = "Current balance: {0}"
        Me.lblBalance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.tlpLayout.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(0, 32)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(589, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please select which kind of transaction you require."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMerchant
        '
        Me.lblMerchant.AutoSize = True
        Me.tlpLayout.SetColumnSpan(Me.lblMerchant, 2)
        Me.lblMerchant.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMerchant.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMerchant.Location = New System.Drawing.Point(3, 0)
        Me.lblMerchant.Name = "lblMerchant"
        Me.lblMerchant.Size = New System.Drawing.Size(583, 32)
        Me.lblMerchant.TabIndex = 4
        Me.lblMerchant.Text = "Merchant"
        Me.lblMerchant.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmSwitch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(613, 360)
        Me.Controls.Add(Me.tlpLayout)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSwitch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Tender Mode"
        Me.tlpLayout.ResumeLayout(False)
        Me.tlpLayout.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ibSpendPoints As ImageButton
    Friend WithEvents ibEarnPoints As ImageButton
    Friend WithEvents tlpLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBalance As System.Windows.Forms.Label
    Friend WithEvents lblMerchant As System.Windows.Forms.Label
End Class
