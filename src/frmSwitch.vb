' Dialog that lets the operator choose between spending and earning points for one account, while
' showing that account's store name and cached balance. The caller must set Account before showing
' the form, because Load dereferences it to subscribe to BalanceChanged. The handler is removed on
' FormClosed so the account stops calling into a closed form. After the dialog returns OK, the
' chosen mode is read through TenderMode.
Option Strict On
Option Explicit On
Option Infer Off

Public Class frmSwitch

    Public ReadOnly Property TenderMode As modDeclarations.TenderModeEnum
        Get
            Return m_tmeTenderMode
        End Get
    End Property

    Public Property Account As AccountSettings

    Private m_tmeTenderMode As modDeclarations.TenderModeEnum

    Private Sub frmSwitch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler Account.BalanceChanged, AddressOf Account_BalanceChanged
        ' The refresh runs on a background task. The labels first show the cached values and are
        ' repainted by Account_BalanceChanged if the account raises BalanceChanged.
        MerchantBalance.TriggerBalanceUpdate(Account)
        lblMerchant.Text = Account.StoreName
        lblBalance.Text = String.Format("Current balance: {0}", Account.AccountBalance)
    End Sub

    Private Sub frmSwitch_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        RemoveHandler Account.BalanceChanged, AddressOf Account_BalanceChanged
    End Sub

    Private Sub ibSpendPoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ibSpendPoints.Click
        m_tmeTenderMode = modDeclarations.TenderModeEnum.SpendPoints
        ' Setting DialogResult is what makes the caller's ShowDialog return OK. Closing the form
        ' without either button leaves TenderMode unset, and the caller abandons the tender.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ibEarnPoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ibEarnPoints.Click
        m_tmeTenderMode = modDeclarations.TenderModeEnum.EarnPoints
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Delegate Sub BalanceChangedDelegate(ByVal decNewBalance As Decimal)

    Private Sub Account_BalanceChanged(decNewBalance As Decimal)
        ' BalanceChanged may be raised from the background refresh task. The call is therefore
        ' re-posted to the UI thread with BeginInvoke, and the labels are only touched there.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New BalanceChangedDelegate(AddressOf Account_BalanceChanged), New Object() {decNewBalance})
            Exit Sub
        End If
        lblMerchant.Text = Account.StoreName
        lblBalance.Text = String.Format("Current balance: {0}", Account.AccountBalance)
    End Sub

End Class
