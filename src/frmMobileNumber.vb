''' <summary>
''' Modal dialog that collects a mobile number typed on an on-screen keypad. The caller sets
''' TenderMode before showing it, and that choice picks the background colour on load. After an OK
''' result, the caller reads MobileNumber.
''' </summary>
Public Class frmMobileNumber

    Public Property TenderMode As modDeclarations.TenderModeEnum

    Public ReadOnly Property MobileNumber As String
        Get
            Return m_strMobileNumber
        End Get
    End Property

    Private m_strMobileNumber As String

    Private Sub frmMobileNumber_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Me.TenderMode = modDeclarations.TenderModeEnum.EarnPoints Then

            Me.BackColor = Color.FromArgb(COLOR_EARN_POINTS)

        Else

            Me.BackColor = Color.FromArgb(COLOR_SPEND_POINTS)

        End If

    End Sub

    Private Sub kpKeypad_EnterPressed(sender As Object, e As EventArgs) Handles kpKeypad.EnterPressed
        ' The number is copied only when Enter is pressed, so MobileNumber stays Nothing after
        ' Cancel.
        m_strMobileNumber = Me.txtMobileNumber.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub abCancel_Click(sender As Object, e As EventArgs) Handles abCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    
End Class
