<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmail))
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.txtEMail = New System.Windows.Forms.TextBox()
        Me.kKeyboard = New RennoVel.Keyboard()
        Me.abAccept = New RennoVel.ArrowButton()
        Me.abCancel = New RennoVel.ArrowButton()
        Me.SuspendLayout()
        '
        'lblCaption
        '
        Me.lblCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCaption.Location = New System.Drawing.Point(12, 9)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(913, 30)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "Please enter the customer's E-Mail address"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtEMail
        '
        Me.txtEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEMail.Location = New System.Drawing.Point(12, 42)
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.Size = New System.Drawing.Size(913, 38)
        Me.txtEMail.TabIndex = 1
        '
        'kKeyboard
        '
        Me.kKeyboard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.kKeyboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.kKeyboard.Location = New System.Drawing.Point(12, 86)
        Me.kKeyboard.Name = "kKeyboard"
        Me.kKeyboard.Size = New System.Drawing.Size(913, 352)
        Me.kKeyboard.TabIndex = 2
        Me.kKeyboard.TargetTextBox = Me.txtEMail
        '
        'abAccept
        '
        Me.abAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.abAccept.ArrowDirection = RennoVel.ArrowButton.ArrowDirectionEnum.Right
        Me.abAccept.Location = New System.Drawing.Point(758, 444)
        Me.abAccept.Name = "abAccept"
        Me.abAccept.Size = New System.Drawing.Size(167, 59)
        Me.abAccept.TabIndex = 4
        Me.abAccept.Text = "Accept"
        '
        'abCancel
        '
        Me.abCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.abCancel.ArrowDirection = RennoVel.ArrowButton.ArrowDirectionEnum.Left
        Me.abCancel.Location = New System.Drawing.Point(16, 444)
        Me.abCancel.Name = "abCancel"
        Me.abCancel.Size = New System.Drawing.Size(167, 59)
        Me.abCancel.TabIndex = 3
        Me.abCancel.Text = "Cancel"
        '
        'frmEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(937, 515)
        Me.Controls.Add(Me.kKeyboard)
        Me.Controls.Add(Me.abAccept)
        Me.Controls.Add(Me.abCancel)
        Me.Controls.Add(Me.txtEMail)
        Me.Controls.Add(Me.lblCaption)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rennovel E-Mail"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblCaption As System.Windows.Forms.Label
    Private WithEvents txtEMail As System.Windows.Forms.TextBox
    Friend WithEvents abAccept As RennoVel.ArrowButton
    Friend WithEvents abCancel As RennoVel.ArrowButton
    Friend WithEvents kKeyboard As RennoVel.Keyboard
End Class
