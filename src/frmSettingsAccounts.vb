''' <summary>
''' Lists the saved accounts, adds one through the login dialog, and deletes the selected one. Each
''' change goes to Settings.Accounts and is written with Settings.SaveSettings. After that,
''' lbAccounts is rebound by setting DataSource to Nothing and back, so the list box shows the
''' changed collection.
''' </summary>
Public Class frmSettingsAccounts

    Private Sub frmSettingsAccounts_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbAccounts.DataSource = Settings.Accounts
    End Sub

    Private Sub butAdd_Click(sender As Object, e As EventArgs) Handles butAdd.Click
        Using frmLogin As New frmLogin
            If frmLogin.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' An account is only built after the login dialog returns OK, from its token,
                ' username and password.
                Settings.Accounts.Add(New AccountSettings(frmLogin.AuthenticationToken, frmLogin.Username, frmLogin.Password))
                Settings.SaveSettings()

                lbAccounts.DataSource = Nothing
                lbAccounts.DataSource = Settings.Accounts
            End If
        End Using
    End Sub

    Private Sub butDelete_Click(sender As Object, e As EventArgs) Handles butDelete.Click
        If lbAccounts.SelectedItem Is Nothing Then
            Exit Sub
        End If

        ' Mono's ListBox keeps its selected index when rebound to a shorter list, so the selection
        ' is cleared before the account is removed, and an emptied list is left unbound.
        Dim asAccount As AccountSettings = DirectCast(lbAccounts.SelectedItem, AccountSettings)
        lbAccounts.ClearSelected()
        Settings.Accounts.Remove(asAccount)
        Settings.SaveSettings()
        lbAccounts.DataSource = Nothing
        If Settings.Accounts.Count > 0 Then lbAccounts.DataSource = Settings.Accounts
    End Sub

    Private Sub lbAccounts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbAccounts.SelectedIndexChanged

        ' SelectedIndex is -1 when nothing is selected, which keeps Delete disabled.
        butDelete.Enabled = (lbAccounts.SelectedIndex >= 0)

    End Sub

End Class
