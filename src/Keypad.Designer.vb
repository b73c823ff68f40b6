<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Keypad
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.tlpLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.mbPickAmount1 = New RennoVel.MaskButton()
        Me.mbPickAmount2 = New RennoVel.MaskButton()
        Me.mbPickAmount3 = New RennoVel.MaskButton()
        Me.mbPickAmountBack = New RennoVel.MaskButton()
        Me.mbPickAmount4 = New RennoVel.MaskButton()
        Me.mbPickAmount5 = New RennoVel.MaskButton()
        Me.mbPickAmount6 = New RennoVel.MaskButton()
        Me.mbPickAmountClear = New RennoVel.MaskButton()
        Me.mbPickAmount7 = New RennoVel.MaskButton()
        Me.mbPickAmount8 = New RennoVel.MaskButton()
        Me.mbPickAmount9 = New RennoVel.MaskButton()
        Me.mbPickAmountEnter = New RennoVel.MaskButton()
        Me.mbPickAmount0 = New RennoVel.MaskButton()
        Me.mbPickAmount00 = New RennoVel.MaskButton()
        Me.mbPickAmountDecimal = New RennoVel.MaskButton()
        Me.tlpLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpLayout
        '
        Me.tlpLayout.ColumnCount = 4
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLayout.Controls.Add(Me.mbPickAmountDecimal, 2, 5)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount1, 0, 2)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount00, 1, 5)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount2, 1, 2)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount0, 0, 5)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount3, 2, 2)
        Me.tlpLayout.Controls.Add(Me.mbPickAmountEnter, 3, 4)
        Me.tlpLayout.Controls.Add(Me.mbPickAmountBack, 3, 2)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount9, 2, 4)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount4, 0, 3)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount8, 1, 4)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount5, 1, 3)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount7, 0, 4)
        Me.tlpLayout.Controls.Add(Me.mbPickAmount6, 2, 3)
        Me.tlpLayout.Controls.Add(Me.mbPickAmountClear, 3, 3)
        Me.tlpLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLayout.Location = New System.Drawing.Point(0, 0)
        Me.tlpLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpLayout.Name = "tlpLayout"
        Me.tlpLayout.RowCount = 6
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpLayout.Size = New System.Drawing.Size(379, 400)
        Me.tlpLayout.TabIndex = 18
        '
        'mbPickAmount1
        '
        Me.mbPickAmount1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount1.Location = New System.Drawing.Point(0, 0)
        Me.mbPickAmount1.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount1.Name = "mbPickAmount1"
        Me.mbPickAmount1.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount1.TabIndex = 19
        Me.mbPickAmount1.Text = "1"
        '
        'mbPickAmount2
        '
        Me.mbPickAmount2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount2.Location = New System.Drawing.Point(94, 0)
        Me.mbPickAmount2.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount2.Name = "mbPickAmount2"
        Me.mbPickAmount2.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount2.TabIndex = 21
        Me.mbPickAmount2.Text = "2"
        '
        'mbPickAmount3
        '
        Me.mbPickAmount3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount3.Location = New System.Drawing.Point(188, 0)
        Me.mbPickAmount3.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount3.Name = "mbPickAmount3"
        Me.mbPickAmount3.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount3.TabIndex = 22
        Me.mbPickAmount3.Text = "3"
        '
        'mbPickAmountBack
        '
        Me.mbPickAmountBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmountBack.Location = New System.Drawing.Point(282, 0)
        Me.mbPickAmountBack.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmountBack.Name = "mbPickAmountBack"
        Me.mbPickAmountBack.Size = New System.Drawing.Size(97, 100)
        Me.mbPickAmountBack.TabIndex = 23
        Me.mbPickAmountBack.Text = "BS"
        '
        'mbPickAmount4
        '
        Me.mbPickAmount4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount4.Location = New System.Drawing.Point(0, 100)
        Me.mbPickAmount4.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount4.Name = "mbPickAmount4"
        Me.mbPickAmount4.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount4.TabIndex = 24
        Me.mbPickAmount4.Text = "4"
        '
        'mbPickAmount5
        '
        Me.mbPickAmount5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount5.Location = New System.Drawing.Point(94, 100)
        Me.mbPickAmount5.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount5.Name = "mbPickAmount5"
        Me.mbPickAmount5.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount5.TabIndex = 25
        Me.mbPickAmount5.Text = "5"
        '
        'mbPickAmount6
        '
        Me.mbPickAmount6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount6.Location = New System.Drawing.Point(188, 100)
        Me.mbPickAmount6.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount6.Name = "mbPickAmount6"
        Me.mbPickAmount6.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount6.TabIndex = 26
        Me.mbPickAmount6.Text = "6"
        '
        'mbPickAmountClear
        '
        Me.mbPickAmountClear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmountClear.Location = New System.Drawing.Point(282, 100)
        Me.mbPickAmountClear.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmountClear.Name = "mbPickAmountClear"
        Me.mbPickAmountClear.Size = New System.Drawing.Size(97, 100)
        Me.mbPickAmountClear.TabIndex = 27
        Me.mbPickAmountClear.Text = "C"
        '
        'mbPickAmount7
        '
        Me.mbPickAmount7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount7.Location = New System.Drawing.Point(0, 200)
        Me.mbPickAmount7.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount7.Name = "mbPickAmount7"
        Me.mbPickAmount7.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount7.TabIndex = 28
        Me.mbPickAmount7.Text = "7"
        '
        'mbPickAmount8
        '
        Me.mbPickAmount8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount8.Location = New System.Drawing.Point(94, 200)
        Me.mbPickAmount8.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount8.Name = "mbPickAmount8"
        Me.mbPickAmount8.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount8.TabIndex = 29
        Me.mbPickAmount8.Text = "8"
        '
        'mbPickAmount9
        '
        Me.mbPickAmount9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount9.Location = New System.Drawing.Point(188, 200)
        Me.mbPickAmount9.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount9.Name = "mbPickAmount9"
        Me.mbPickAmount9.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount9.TabIndex = 30
        Me.mbPickAmount9.Text = "9"
        '
        'mbPickAmountEnter
        '
        Me.mbPickAmountEnter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmountEnter.Location = New System.Drawing.Point(282, 200)
        Me.mbPickAmountEnter.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmountEnter.Name = "mbPickAmountEnter"
        Me.tlpLayout.SetRowSpan(Me.mbPickAmountEnter, 2)
        Me.mbPickAmountEnter.Size = New System.Drawing.Size(97, 200)
        Me.mbPickAmountEnter.TabIndex = 31
        Me.mbPickAmountEnter.Text = "Enter"
        '
        'mbPickAmount0
        '
        Me.mbPickAmount0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount0.Location = New System.Drawing.Point(0, 300)
        Me.mbPickAmount0.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount0.Name = "mbPickAmount0"
        Me.mbPickAmount0.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount0.TabIndex = 32
        Me.mbPickAmount0.Text = "0"
        '
        'mbPickAmount00
        '
        Me.mbPickAmount00.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmount00.Location = New System.Drawing.Point(94, 300)
        Me.mbPickAmount00.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmount00.Name = "mbPickAmount00"
        Me.mbPickAmount00.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmount00.TabIndex = 33
        Me.mbPickAmount00.Text = "00"
        '
        'mbPickAmountDecimal
        '
        Me.mbPickAmountDecimal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mbPickAmountDecimal.Location = New System.Drawing.Point(188, 300)
        Me.mbPickAmountDecimal.Margin = New System.Windows.Forms.Padding(0)
        Me.mbPickAmountDecimal.Name = "mbPickAmountDecimal"
        Me.mbPickAmountDecimal.Size = New System.Drawing.Size(94, 100)
        Me.mbPickAmountDecimal.TabIndex = 34
        Me.mbPickAmountDecimal.Text = "."
        '
        'Keypad
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpLayout)
        Me.Name = "Keypad"
        Me.Size = New System.Drawing.Size(379, 400)
        Me.tlpLayout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents mbPickAmount1 As RennoVel.MaskButton
    Friend WithEvents mbPickAmount2 As RennoVel.MaskButton
    Friend WithEvents mbPickAmount3 As RennoVel.MaskButton
    Friend WithEvents mbPickAmountBack As RennoVel.MaskButton
    Friend WithEvents mbPickAmount4 As RennoVel.MaskButton
    Friend WithEvents mbPickAmount5 As RennoVel.MaskButton
    Friend WithEvents mbPickAmount6 As RennoVel.MaskButton
    Friend WithEvents mbPickAmountClear As RennoVel.MaskButton
    Friend WithEvents mbPickAmount7 As RennoVel.MaskButton
    Friend WithEvents mbPickAmount8 As RennoVel.MaskButton
    Friend WithEvents mbPickAmount9 As RennoVel.MaskButton
    Friend WithEvents mbPickAmountEnter As RennoVel.MaskButton
    Friend WithEvents mbPickAmount0 As RennoVel.MaskButton
    Friend WithEvents mbPickAmount00 As RennoVel.MaskButton
    Friend WithEvents mbPickAmountDecimal As RennoVel.MaskButton

End Class
