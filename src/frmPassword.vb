''' <summary>
''' Asks the administrator password before Settings opens. OK only when its hash matches the
''' stored one; a wrong password is reported and the dialog stays open.
''' </summary>
Public Class frmPassword

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Crypto.SHA256(txtPassword.Text) = Settings.AdministratorPasswordHash Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show(Me, "The password is incorrect.", "Rennovel", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPassword.SelectAll()
            txtPassword.Focus()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
