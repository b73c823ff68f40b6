<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccountSelect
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
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.flpAccounts = New System.Windows.Forms.FlowLayoutPanel()
        Me.abCancel = New RennoVel.ArrowButton()
        Me.SuspendLayout()
        '
        'lblInstructions
        '
        Me.lblInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstructions.Location = New System.Drawing.Point(12, 36)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(386, 46)
        Me.lblInstructions.TabIndex = 1
        Me.lblInstructions.Text = "Select the merchant account to use for this transaction."
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(12, 9)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(386, 27)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "Select Account"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'flpAccounts
        '
        Me.flpAccounts.AutoScroll = True
        Me.flpAccounts.Location = New System.Drawing.Point(12, 85)
        Me.flpAccounts.Name = "flpAccounts"
        Me.flpAccounts.Size = New System.Drawing.Size(386, 387)
        Me.flpAccounts.TabIndex = 2
        '
        'abCancel
        '
        Me.abCancel.Location = New System.Drawing.Point(12, 478)
        Me.abCancel.Name = "abCancel"
        Me.abCancel.Size = New System.Drawing.Size(386, 59)
        Me.abCancel.TabIndex = 4
        Me.abCancel.Text = "Cancel"
        '
        'frmAccountSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 549)
        Me.Controls.Add(Me.abCancel)
        Me.Controls.Add(Me.flpAccounts)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.lblInstructions)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccountSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Account"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Private WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents flpAccounts As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents abCancel As ArrowButton
End Class
