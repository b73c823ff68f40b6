<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPin))
        Me.txtPin = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlProcessing = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.laComms = New RennoVel.LoadingAnimation()
        Me.lblCommStatus = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlPinEntry = New System.Windows.Forms.Panel()
        Me.abCancel = New RennoVel.ArrowButton()
        Me.kpKeypad = New RennoVel.Keypad()
        Me.pnlCommsError = New System.Windows.Forms.Panel()
        Me.abCommRetry = New RennoVel.ArrowButton()
        Me.abCommCancel = New RennoVel.ArrowButton()
        Me.lblCommErrorText = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlProcessing.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlPinEntry.SuspendLayout()
        Me.pnlCommsError.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPin
        '
        Me.txtPin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPin.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.txtPin.Location = New System.Drawing.Point(3, 33)
        Me.txtPin.Name = "txtPin"
        Me.txtPin.Size = New System.Drawing.Size(380, 38)
        Me.txtPin.TabIndex = 1
        Me.txtPin.UseSystemPasswordChar = True
        '
        'lblStatus
        '
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(386, 30)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Please enter your Rennovel PIN code."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlProcessing
        '
        Me.pnlProcessing.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlProcessing.Location = New System.Drawing.Point(12, 12)
        Me.pnlProcessing.Name = "pnlProcessing"
        Me.pnlProcessing.Size = New System.Drawing.Size(386, 522)
        Me.pnlProcessing.TabIndex = 2
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.laComms, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCommStatus, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(386, 522)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'laComms
        '
        Me.laComms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.laComms.Location = New System.Drawing.Point(129, 197)
        Me.laComms.Margin = New System.Windows.Forms.Padding(0)
        Me.laComms.Name = "laComms"
        Me.laComms.Size = New System.Drawing.Size(128, 128)
        Me.laComms.TabIndex = 1
        '
        'lblCommStatus
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblCommStatus, 3)
        Me.lblCommStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCommStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommStatus.Location = New System.Drawing.Point(0, 325)
        Me.lblCommStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCommStatus.Name = "lblCommStatus"
        Me.lblCommStatus.Size = New System.Drawing.Size(386, 197)
        Me.lblCommStatus.TabIndex = 2
        Me.lblCommStatus.Text = "Pending..."
        Me.lblCommStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label4, 3)
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(380, 49)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Communicating with RennoVel." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please wait..."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlPinEntry
        '
        Me.pnlPinEntry.Controls.Add(Me.abCancel)
        Me.pnlPinEntry.Controls.Add(Me.lblStatus)
        Me.pnlPinEntry.Controls.Add(Me.txtPin)
        Me.pnlPinEntry.Controls.Add(Me.kpKeypad)
        Me.pnlPinEntry.Location = New System.Drawing.Point(12, 12)
        Me.pnlPinEntry.Name = "pnlPinEntry"
        Me.pnlPinEntry.Size = New System.Drawing.Size(386, 525)
        Me.pnlPinEntry.TabIndex = 0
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
        Me.kpKeypad.TargetTextBox = Me.txtPin
        '
        'pnlCommsError
        '
        Me.pnlCommsError.Controls.Add(Me.abCommRetry)
        Me.pnlCommsError.Controls.Add(Me.abCommCancel)
        Me.pnlCommsError.Controls.Add(Me.lblCommErrorText)
        Me.pnlCommsError.Controls.Add(Me.Label2)
        Me.pnlCommsError.Location = New System.Drawing.Point(13, 12)
        Me.pnlCommsError.Name = "pnlCommsError"
        Me.pnlCommsError.Size = New System.Drawing.Size(385, 525)
        Me.pnlCommsError.TabIndex = 1
        '
        'abCommRetry
        '
        Me.abCommRetry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.abCommRetry.ArrowDirection = RennoVel.ArrowButton.ArrowDirectionEnum.Right
        Me.abCommRetry.Location = New System.Drawing.Point(215, 463)
        Me.abCommRetry.Name = "abCommRetry"
        Me.abCommRetry.Size = New System.Drawing.Size(167, 59)
        Me.abCommRetry.TabIndex = 3
        Me.abCommRetry.Text = "Retry"
        '
        'abCommCancel
        '
        Me.abCommCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.abCommCancel.ArrowDirection = RennoVel.ArrowButton.ArrowDirectionEnum.Left
        Me.abCommCancel.Location = New System.Drawing.Point(3, 463)
        Me.abCommCancel.Name = "abCommCancel"
        Me.abCommCancel.Size = New System.Drawing.Size(167, 59)
        Me.abCommCancel.TabIndex = 2
        Me.abCommCancel.Text = "Cancel"
        '
        'lblCommErrorText
        '
        Me.lblCommErrorText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCommErrorText.ForeColor = System.Drawing.Color.Red
        Me.lblCommErrorText.Location = New System.Drawing.Point(0, 49)
        Me.lblCommErrorText.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCommErrorText.Name = "lblCommErrorText"
        Me.lblCommErrorText.Size = New System.Drawing.Size(385, 411)
        Me.lblCommErrorText.TabIndex = 1
        Me.lblCommErrorText.Text = "Pending..."
        Me.lblCommErrorText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(385, 49)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Error communicating with RennoVel."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmPin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 549)
        Me.Controls.Add(Me.pnlPinEntry)
        Me.Controls.Add(Me.pnlProcessing)
        Me.Controls.Add(Me.pnlCommsError)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter Pin"
        Me.pnlProcessing.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlPinEntry.ResumeLayout(False)
        Me.pnlPinEntry.PerformLayout()
        Me.pnlCommsError.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents kpKeypad As RennoVel.Keypad
    Private WithEvents txtPin As System.Windows.Forms.TextBox
    Private WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents pnlProcessing As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents laComms As RennoVel.LoadingAnimation
    Friend WithEvents lblCommStatus As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlPinEntry As System.Windows.Forms.Panel
    Private WithEvents pnlCommsError As System.Windows.Forms.Panel
    Friend WithEvents lblCommErrorText As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents abCancel As RennoVel.ArrowButton
    Friend WithEvents abCommCancel As RennoVel.ArrowButton
    Friend WithEvents abCommRetry As RennoVel.ArrowButton
End Class
