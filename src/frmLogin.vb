Imports System.ComponentModel

Public Class frmLogin

    'connection and authentication token
    Public ReadOnly Property AuthenticationToken As String
        Get
            ' This is Nothing until a login succeeds, because it is set only in the completion
            ' handler.
            Return m_strAuthenticationToken
        End Get
    End Property

    Public ReadOnly Property UserEmail As String
        Get
            Return m_strUserEmail
        End Get
    End Property

    Public ReadOnly Property StoreID As Integer
        Get
            ' This is 0 until a login succeeds.
            Return m_intStoreID
        End Get
    End Property

    ''' <summary>
    ''' gets or sets the user's username
    ''' </summary>
    ''' <value>the user's username</value>
    ''' <returns>the user's username</returns>
    ''' <remarks></remarks>
    Public Property Username As String
        Get
            Return txtUsername.Text
        End Get
        Set(ByVal value As String)
            txtUsername.Text = value
        End Set
    End Property

    ''' <summary>
    ''' gets or sets the user's password
    ''' </summary>
    ''' <value>the user's password</value>
    ''' <returns>the user's password</returns>
    ''' <remarks></remarks>
    Public Property Password As String
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal value As String)
            txtPassword.Text = value
        End Set
    End Property

    Private WithEvents m_bwLogin As New BackgroundWorker

#Region "classes"
    ''' <summary>
    ''' Pin is Nothing on the first attempt and holds the entered PIN on the retry.
    ''' </summary>
    Private Class LoginData
        Public Email As String
        Public Password As String
        Public DeviceToken As String
        Public DeviceUid As Guid
        Public Pin As String
    End Class

    ''' <summary>
    ''' Either PinRequired is True or Merchant holds the login result. If neither is set, completion
    ''' does nothing and the inputs stay locked.
    ''' </summary>
    Private Class Response
        Public PinRequired As Boolean
        Public Merchant As MerchantSessionsResponse
    End Class
#End Region

    'form load event handler
    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' set up background login worker
        m_bwLogin.WorkerReportsProgress = True
    End Sub

    ''' <summary>
    ''' handles text changed event of username control
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>clears the password whenever the username is changed</remarks>
    Private Sub txtUsername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUsername.TextChanged
        ' Any change to the username, including through the Username property, empties the
        ' password. Callers setting both must set Username first.
        txtPassword.Text = String.Empty
        ' The password was just emptied, so this always leaves the button disabled.
        butLogin.Enabled = ((txtUsername.Text.Length > 0) And (txtPassword.Text.Length > 0))
    End Sub

    ''' <summary>
    ''' handles key press event in username control
    ''' to move the focus to the password field after enter
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtUsername_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUsername.KeyPress
        If e.KeyChar = vbCr Then
            ' Marking Enter as handled keeps the text box from processing the key any further.
            e.Handled = True
            txtPassword.Focus()
            txtPassword.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' event handler for password changed in control
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        butLogin.Enabled = ((txtUsername.Text.Length > 0) And (txtPassword.Text.Length > 0))
    End Sub

    ''' <summary>
    ''' added KeyPress event code so that the login button can be clicked with the enter key
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtPassword_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
        If e.KeyChar = vbCr Then
            e.Handled = True
            butLogin.Focus()
            ' PerformClick does nothing while the button is disabled, so Enter with an empty field
            ' sends nothing.
            butLogin.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' handles click event on login button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub butLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLogin.Click
        ' Locking every input keeps the sent values fixed. It also blocks a second click, since
        ' RunWorkerAsync on a busy worker throws.
        txtUsername.ReadOnly = True
        txtUsername.Enabled = False
        txtPassword.ReadOnly = True
        txtPassword.Enabled = False
        butCancel.Enabled = False
        butLogin.Enabled = False

        'set data for login task
        Dim logindata = New LoginData() With {.Email = txtUsername.Text, .Password = txtPassword.Text, .DeviceToken = modMain.Settings.DeviceToken, .DeviceUid = modMain.Settings.DeviceUid}

        'run the login routine in the background
        m_bwLogin.RunWorkerAsync(logindata)
    End Sub

    ''' <summary>
    ''' handles click event on cancel button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>no data input, this just closes the screen with a cancel status</remarks>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' login up background task
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub m_bwLogin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_bwLogin.DoWork
        Dim logindata As LoginData = DirectCast(e.Argument, LoginData)

        ' ReportProgress throws unless WorkerReportsProgress is True, which is set in the Load
        ' handler.
        m_bwLogin.ReportProgress(0, "Logging in, please wait...")

        ' A Nothing PIN marks the first attempt. Only the "new_device" error on that attempt leads
        ' to the PIN dialog. With a PIN, every error goes straight back to the form.
        If logindata.Pin Is Nothing Then
            Try
                ' Nothing is passed as the PIN because no PIN has been asked for yet.
                e.Result = New Response() With {.Merchant = LAWebService.MerchantLogin(My.Computer.Info.OSFullName(), logindata.DeviceToken, logindata.DeviceUid, logindata.Email, logindata.Password, Nothing)}
            Catch ex As LAException
                If ex.ErrorCode = "new_device" Then
                    m_bwLogin.ReportProgress(0, "Requesting PIN...")
                    e.Result = New Response() With {.PinRequired = True}
                Else
                    ' Any failure other than "new_device" reaches the form only after 3 seconds.
                    ' The worker stays busy for that time, so the form cannot close.
                    Threading.Thread.Sleep(3000)
                    Throw
                End If
            Catch ex As Exception
                Throw
            End Try
        Else
            Try
                e.Result = New Response() With {.Merchant = LAWebService.MerchantLogin(My.Computer.Info.OSFullName(), logindata.DeviceToken, logindata.DeviceUid, logindata.Email, logindata.Password, logindata.Pin)}
            Catch ex As LAException
                Threading.Thread.Sleep(3000)
                Throw
            Catch ex As Exception
                Throw
            End Try

        End If
    End Sub

    ''' <summary>
    ''' sets progress for login task
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub m_bwLogin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles m_bwLogin.ProgressChanged
        ' Every progress report in DoWork passes a String as UserState.
        SetLoginStatus(DirectCast(e.UserState, String))
    End Sub

    ''' <summary>
    ''' handles completion of login background task
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub m_bwLogin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_bwLogin.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            ' The error message stays visible. The inputs are unlocked so the user can retry with
            ' the same values.
            SetLoginError(e.Error.Message)
            txtUsername.ReadOnly = False
            txtUsername.Enabled = True
            txtPassword.ReadOnly = False
            txtPassword.Enabled = True
            butLogin.Enabled = True
            butCancel.Enabled = True
            txtUsername.Focus()
            txtUsername.SelectAll()
        Else
            Dim loginresult As Response = DirectCast(e.Result, Response)

            If loginresult.PinRequired Then
                Using fPin = New frmPin()
                    fPin.TenderMode = TenderModeEnum.None
                    If fPin.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        ' RunWorkerCompleted is raised after the worker stops being busy, so the
                        ' worker can be restarted from here. The PIN makes DoWork take the second
                        ' branch. The inputs stay disabled, so txtPassword still holds the
                        ' password that was first sent.
                        m_bwLogin.RunWorkerAsync(New LoginData() With {.Email = txtUsername.Text, .Password = txtPassword.Text, .DeviceToken = modMain.Settings.DeviceToken, .DeviceUid = modMain.Settings.DeviceUid, .Pin = fPin.Pin})
                    Else
                        SetLoginError("User cancelled login.")
                        txtUsername.ReadOnly = False
                        txtUsername.Enabled = True
                        txtPassword.ReadOnly = False
                        txtPassword.Enabled = True
                        butLogin.Enabled = True
                        butCancel.Enabled = True
                        txtUsername.Focus()
                        txtUsername.SelectAll()
                    End If
                End Using
            ElseIf loginresult.Merchant IsNot Nothing Then
                'set authentication token and store information
                m_strAuthenticationToken = loginresult.Merchant.resource.authentication_token
                m_strUserEmail = loginresult.Merchant.resource.email
                m_intStoreID = loginresult.Merchant.resource.store_id
                ' The multiplier is written to the shared settings and saved at once. Token, email
                ' and store are kept only on this form.
                modMain.Settings.StoreMultiplier = loginresult.Merchant.resource.store_multiplier

                'save the new store multiplier to the settings
                modMain.Settings.SaveSettings()

                ClearLoginStatus()
                ' The result is set to OK only here, after the session values are stored.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' prevents the form from being closed when the background login task is still busy
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmLogin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Combined with the disabled Cancel button, this keeps the dialog open until the worker
        ' finishes. Completion always runs after IsBusy is false, so the Close there is allowed.
        If m_bwLogin.IsBusy Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' sets login status
    ''' </summary>
    ''' <param name="strStatus"></param>
    ''' <remarks></remarks>
    Private Sub SetLoginStatus(ByVal strStatus As String)
        lblLoginStatus.Text = strStatus
        lblLoginStatus.ForeColor = Me.ForeColor
        lblLoginStatus.Visible = True
        laLoading.Visible = True
    End Sub

    ''' <summary>
    ''' clears login status
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearLoginStatus()
        lblLoginStatus.Text = ""
        lblLoginStatus.ForeColor = Me.ForeColor
        lblLoginStatus.Visible = False
        laLoading.Visible = False
    End Sub

    ''' <summary>
    ''' sets login error message
    ''' </summary>
    ''' <param name="strError"></param>
    ''' <remarks></remarks>
    Private Sub SetLoginError(ByVal strError As String)
        lblLoginStatus.Text = strError
        lblLoginStatus.ForeColor = Color.Red
        lblLoginStatus.Visible = True
        laLoading.Visible = False
    End Sub

    Private m_strAuthenticationToken As String
    Private m_strUserEmail As String
    Private m_intStoreID As Integer
End Class
