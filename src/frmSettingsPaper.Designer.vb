<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingsPaper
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingsPaper))
        Me.butOk = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudLeft = New System.Windows.Forms.NumericUpDown()
        Me.nudTop = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbAutomatic = New System.Windows.Forms.RadioButton()
        Me.rbManual = New System.Windows.Forms.RadioButton()
        Me.butLoad = New System.Windows.Forms.Button()
        Me.butTestPrint = New System.Windows.Forms.Button()
        CType(Me.nudLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOk.Location = New System.Drawing.Point(252, 130)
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
        Me.butCancel.Location = New System.Drawing.Point(333, 130)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Left Margin:"
        '
        'nudLeft
        '
        Me.nudLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudLeft.Enabled = False
        Me.nudLeft.Location = New System.Drawing.Point(130, 53)
        Me.nudLeft.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudLeft.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudLeft.Name = "nudLeft"
        Me.nudLeft.Size = New System.Drawing.Size(278, 20)
        Me.nudLeft.TabIndex = 5
        '
        'nudTop
        '
        Me.nudTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudTop.Enabled = False
        Me.nudTop.Location = New System.Drawing.Point(130, 79)
        Me.nudTop.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudTop.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudTop.Name = "nudTop"
        Me.nudTop.Size = New System.Drawing.Size(278, 20)
        Me.nudTop.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(42, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Top Margin:"
        '
        'nudWidth
        '
        Me.nudWidth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudWidth.Enabled = False
        Me.nudWidth.Location = New System.Drawing.Point(130, 105)
        Me.nudWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(278, 20)
        Me.nudWidth.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(42, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Printable Width:"
        '
        'rbAutomatic
        '
        Me.rbAutomatic.AutoSize = True
        Me.rbAutomatic.Location = New System.Drawing.Point(12, 12)
        Me.rbAutomatic.Name = "rbAutomatic"
        Me.rbAutomatic.Size = New System.Drawing.Size(72, 17)
        Me.rbAutomatic.TabIndex = 10
        Me.rbAutomatic.TabStop = True
        Me.rbAutomatic.Text = "Automatic"
        Me.rbAutomatic.UseVisualStyleBackColor = True
        '
        'rbManual
        '
        Me.rbManual.AutoSize = True
        Me.rbManual.Location = New System.Drawing.Point(12, 35)
        Me.rbManual.Name = "rbManual"
        Me.rbManual.Size = New System.Drawing.Size(60, 17)
        Me.rbManual.TabIndex = 11
        Me.rbManual.TabStop = True
        Me.rbManual.Text = "Manual"
        Me.rbManual.UseVisualStyleBackColor = True
        '
        'butLoad
        '
        Me.butLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butLoad.Location = New System.Drawing.Point(12, 130)
        Me.butLoad.Name = "butLoad"
        Me.butLoad.Size = New System.Drawing.Size(112, 23)
        Me.butLoad.TabIndex = 12
        Me.butLoad.Text = "&Load from Printer"
        Me.butLoad.UseVisualStyleBackColor = True
        '
        'butTestPrint
        '
        Me.butTestPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butTestPrint.Location = New System.Drawing.Point(130, 131)
        Me.butTestPrint.Name = "butTestPrint"
        Me.butTestPrint.Size = New System.Drawing.Size(81, 23)
        Me.butTestPrint.TabIndex = 13
        Me.butTestPrint.Text = "&Test print"
        Me.butTestPrint.UseVisualStyleBackColor = True
        '
        'frmSettingsPaper
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(420, 165)
        Me.Controls.Add(Me.butTestPrint)
        Me.Controls.Add(Me.butLoad)
        Me.Controls.Add(Me.rbManual)
        Me.Controls.Add(Me.rbAutomatic)
        Me.Controls.Add(Me.nudWidth)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nudTop)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudLeft)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettingsPaper"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Paper Size"
        Me.TopMost = True
        CType(Me.nudLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents butOk As System.Windows.Forms.Button
    Private WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents rbManual As System.Windows.Forms.RadioButton
    Private WithEvents butLoad As System.Windows.Forms.Button
    Private WithEvents butTestPrint As System.Windows.Forms.Button
End Class
