''' <summary>
''' Dialog that asks for an e-mail address under a caller-set caption and colours itself by
''' TenderMode when it loads. Accept, or Enter on the on-screen keyboard, closes the dialog with OK,
''' and Cancel closes it with Cancel; EMailAddress returns the text box contents.
''' </summary>
Public Class frmEmail
#Region "Properties"
    Public Property Caption() As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal value As String)
            lblCaption.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown.
    ''' </summary>
    Public Property TenderMode As modDeclarations.TenderModeEnum
#End Region

    Public ReadOnly Property EMailAddress As String
        Get
            Return txtEMail.Text
        End Get
    End Property

    Private Sub frmEmail_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Earning points keeps the designer colour, COLOR_EARN_POINTS. Other tender modes get
        ' COLOR_SPEND_POINTS.
        If (TenderMode = modDeclarations.TenderModeEnum.EarnPoints) Then
            BackColor = Color.FromArgb(COLOR_EARN_POINTS)
        Else
            BackColor = Color.FromArgb(COLOR_SPEND_POINTS)
        End If
    End Sub

    Private Sub abCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The keyboard's EnterPressed shares this handler, so Enter behaves like Accept.
    ''' </summary>
    Private Sub abAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abAccept.Click, kKeyboard.EnterPressed
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
