' Program entry point and holder of the shared settings and the long-lived forms. Main loads the
' settings, parses the command line and then runs at most one message loop: the editor, the debug
' form, the settings form, a tender form for a command-line amount, or by default the button form.
' The button form's command events drive the interactive flow: pick an account, choose a tender
' mode in frmSwitch, pass PinTimeout, then open the tender form. About, Settings and Tender are
' kept as single modeless instances, and their FormClosed handlers dispose each one and clear its
' field so the next command can create a new one.
Option Strict On
Option Explicit On
Option Infer Off

#Const USE_BUTTON = 1

Public Module modMain

    Public Settings As clsSettings
#If USE_BUTTON = 1 Then
    Public WithEvents g_bButton As frmButton
#End If
    Private WithEvents m_aAbout As frmAbout
    Private WithEvents m_sSettings As frmSettings
    Private WithEvents m_tTender As frmTender

    Public Sub Main()
        Dim apParams As AppParams
#If USE_BUTTON = 1 Then
        ' Finish startup.
        Application.EnableVisualStyles()
#End If
        ' The settings are saved right after loading, before the command line is checked, so this
        ' write happens even when argument parsing fails and Main returns.
        Settings = clsSettings.LoadSettings()
        Settings.SaveSettings()
        Try
            apParams = New AppParams(My.Application.CommandLineArgs)
        Catch exError As Exception
            MsgBox(exError.Message, MsgBoxStyle.Exclamation, "Rennovel POS")
            Exit Sub
        End Try
        ' The branches are tested in order: Editor wins over Debug, Debug wins over DoConfig, and
        ' a tender amount is used only when none of those flags is set.
        If apParams.Editor Then
            Using fEditor As New frmEditor
                System.Windows.Forms.Application.Run(fEditor)
            End Using
        ElseIf apParams.Debug Then
            RennoVel.MerchantBalance.TriggerBalanceUpdate()
            Using fDebug As New frmDebug
                System.Windows.Forms.Application.Run(fDebug)
            End Using
        ElseIf apParams.DoConfig Then
            Using sSettings As New frmSettings
                System.Windows.Forms.Application.Run(sSettings)
            End Using
        ElseIf apParams.TenderAmountValid AndAlso apParams.TenderModeValid Then
            ' A command-line tender always uses the first configured account; with no accounts,
            ' Main returns without showing anything.
            If Settings.Accounts.Count > 0 Then
                Using ftForm As New frmTender(apParams.TenderAmount)
                    ftForm.TenderMode = apParams.TenderMode
                    ftForm.Account = Settings.Accounts(0)
                    System.Windows.Forms.Application.Run(ftForm)
                End Using
            End If
        Else
            ' Starts the balance timer with an immediate first refresh, before the button form's
            ' message loop begins.
            RennoVel.MerchantBalance.TriggerBalanceUpdate()
#If USE_BUTTON = 1 Then
            g_bButton = New frmButton
            System.Windows.Forms.Application.Run(g_bButton)
#End If
        End If
    End Sub

#If USE_BUTTON = 1 Then
    Private Sub m_bButton_CommandDoAbout(ByVal sender As Object, ByVal e As EventArgs) Handles g_bButton.CommandDoAbout
        If m_aAbout Is Nothing Then
            m_aAbout = New frmAbout
            m_aAbout.Show(g_bButton)
        End If
    End Sub

    Private Sub m_bButton_CommandDoSettings(ByVal sender As Object, ByVal e As EventArgs) Handles g_bButton.CommandDoSettings
        ' The password prompt is skipped when no hash is stored, even if a password is marked as
        ' required.
        If Settings.AdministratorPasswordRequired AndAlso Not String.IsNullOrEmpty(Settings.AdministratorPasswordHash) Then
            Using fPassword As New frmPassword
                If fPassword.ShowDialog(g_bButton) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            End Using
        End If
        If m_sSettings Is Nothing Then
            m_sSettings = New frmSettings
            m_sSettings.Show(g_bButton)
        End If
    End Sub

    Private Sub m_bButton_CommandDoTender(ByVal sender As Object, ByVal e As EventArgs) Handles g_bButton.CommandDoTender
        Dim tmeTenderMode As modDeclarations.TenderModeEnum
        Dim asAccount As AccountSettings = Nothing
        If Settings.Accounts.Count = 0 Then
            MsgBox("Please configure at least one Rennovel merchant account before performing a transaction.", MsgBoxStyle.Exclamation, "Rennovel")
            Exit Sub
        ElseIf Settings.Accounts.Count = 1 Then
            asAccount = Settings.Accounts(0)
        Else
            Using fAccount As New frmAccountSelect
                ' Cancelling the account picker leaves asAccount as Nothing, so the check below
                ' skips the whole tender flow.
                If fAccount.ShowDialog() = DialogResult.OK Then
                    asAccount = fAccount.Account
                End If
            End Using
        End If

        If Not asAccount Is Nothing Then
            Using fSwitch As New frmSwitch
                fSwitch.Account = asAccount
                If fSwitch.ShowDialog(g_bButton) = Windows.Forms.DialogResult.OK Then
                    tmeTenderMode = fSwitch.TenderMode
                Else
                    Exit Sub
                End If
            End Using

            If PinTimeout.Verify(tmeTenderMode, asAccount) Then
                ' When a tender form is already open, it is neither replaced nor brought forward,
                ' and the command does nothing.
                If m_tTender Is Nothing Then
                    m_tTender = New frmTender
                    m_tTender.TenderMode = tmeTenderMode
                    m_tTender.Account = asAccount
                    m_tTender.Show(g_bButton)
                End If
            End If
        End If
    End Sub
#End If

    Private Sub m_aAbout_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_aAbout.FormClosed
        m_aAbout.Dispose()
        m_aAbout = Nothing
    End Sub

    Private Sub m_sSettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_sSettings.FormClosed
        m_sSettings.Dispose()
        m_sSettings = Nothing
    End Sub

    Private Sub m_tTender_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_tTender.FormClosed
        m_tTender.Dispose()
        m_tTender = Nothing
    End Sub

End Module
