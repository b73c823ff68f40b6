<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingsAccounts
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
        Me.lbAccounts = New System.Windows.Forms.ListBox()
        Me.butClose = New System.Windows.Forms.Button()
        Me.butAdd = New System.Windows.Forms.Button()
        Me.butDelete = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbAccounts
        '
        Me.lbAccounts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAccounts.FormattingEnabled = True
        Me.lbAccounts.IntegralHeight = False
        Me.lbAccounts.Location = New System.Drawing.Point(12, 12)
        Me.lbAccounts.Name = "lbAccounts"
        Me.lbAccounts.Size = New System.Drawing.Size(400, 357)
        Me.lbAccounts.TabIndex = 0
        '
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butClose.Location = New System.Drawing.Point(337, 375)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(75, 24)
        Me.butClose.TabIndex = 1
        Me.butClose.Text = "Close"
        Me.butClose.UseVisualStyleBackColor = True
        '
        'butAdd
        '
        Me.butAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butAdd.Image = My.Resources.Resources.Add16
        Me.butAdd.Location = New System.Drawing.Point(12, 375)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(24, 24)
        Me.butAdd.TabIndex = 2
        Me.butAdd.UseVisualStyleBackColor = True
        '
        'butDelete
        '
        Me.butDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butDelete.Enabled = False
        Me.butDelete.Image = My.Resources.Resources.Delete16
        Me.butDelete.Location = New System.Drawing.Point(42, 375)
        Me.butDelete.Name = "butDelete"
        Me.butDelete.Size = New System.Drawing.Size(24, 24)
        Me.butDelete.TabIndex = 3
        Me.butDelete.UseVisualStyleBackColor = True
        '
        'frmSettingsAccounts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butClose
        Me.ClientSize = New System.Drawing.Size(424, 411)
        Me.Controls.Add(Me.butDelete)
        Me.Controls.Add(Me.butAdd)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.lbAccounts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettingsAccounts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rennovel Accounts"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbAccounts As System.Windows.Forms.ListBox
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents butAdd As System.Windows.Forms.Button
    Friend WithEvents butDelete As System.Windows.Forms.Button
End Class
