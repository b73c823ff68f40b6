' Keeps each merchant account's cached balance and store name current by calling
' LAWebService.GetMerchantInfo with the account's auth token. A shared threading timer, created by
' the shared constructor, refreshes every configured account on a fixed period.
' TriggerBalanceUpdate() replaces that timer with one that fires at once. The per-account overload
' runs a single refresh on a background task, and QueryBalance does the same fetch on the caller's
' thread. Every path writes AccountBalance and StoreName only when the reply carries staff data,
' so an empty reply leaves the old values in place.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Threading

Public Class MerchantBalance

    Private Const CHECK_TIME_SECONDS As Integer = 300 '5 minutes

    Private Shared ReadOnly m_oSyncObject As New Object()
    Private Shared m_tTimer As Timer

    Shared Sub New()
        ' The first tick comes only after a full period: 300 * 1000 = 300000 ms is used for both
        ' the due time and the interval.
        m_tTimer = New Timer(AddressOf OnTimer, Nothing, CHECK_TIME_SECONDS * 1000, CHECK_TIME_SECONDS * 1000)
    End Sub

    Private Shared Sub OnTimer(ByVal state As Object)
        Dim lstAccounts As New List(Of AccountSettings)

        Try

            ' The account references are copied into a local list so the loop does not enumerate
            ' Settings.Accounts itself; a null Settings or Accounts leaves the list empty, and the
            ' tick does nothing.
            If Not modMain.Settings Is Nothing AndAlso Not modMain.Settings.Accounts Is Nothing Then
                lstAccounts.AddRange(modMain.Settings.Accounts)
            End If

            For Each asAccount As AccountSettings In lstAccounts
                ' Each account has its own Try, so a failed request for one account does not stop
                ' the others from refreshing.
                Try
                    If Not String.IsNullOrEmpty(asAccount.AuthToken) Then
                        Dim mrMerchantInfo As MerchantMeResponse = LAWebService.GetMerchantInfo(asAccount.AuthToken)
                        If Not mrMerchantInfo Is Nothing AndAlso Not mrMerchantInfo.staff Is Nothing Then
                            asAccount.AccountBalance = mrMerchantInfo.staff.store_balance
                            asAccount.StoreName = mrMerchantInfo.staff.username
                        End If
                    End If
                Catch exError As Exception
                    'Ignore.
                End Try
            Next

        Catch
            'Fail gracefully
        End Try

    End Sub

    Public Shared Sub TriggerBalanceUpdate()
        Try
            If Not m_tTimer Is Nothing Then
                m_tTimer.Dispose()
                m_tTimer = Nothing
            End If
            ' A due time of 0 makes the new timer tick right away on a pool thread and then every
            ' 300000 ms; disposing the old timer first stops its schedule from running alongside
            ' the new one.
            m_tTimer = New Timer(AddressOf OnTimer, Nothing, 0, CHECK_TIME_SECONDS * 1000)
        Catch
            'Not too bad.
        End Try
    End Sub

    Public Shared Sub TriggerBalanceUpdate(ByVal asAccount As AccountSettings)
        Try
            ' StartNew returns without waiting, so the account fields change later on a pool
            ' thread. Any exception there is swallowed, and the caller cannot tell whether the
            ' refresh happened.
            Task.Factory.StartNew(Sub()
                                      Try
                                          If Not String.IsNullOrEmpty(asAccount.AuthToken) Then
                                              Dim mrMerchantInfo As MerchantMeResponse = LAWebService.GetMerchantInfo(asAccount.AuthToken)
                                              If Not mrMerchantInfo Is Nothing AndAlso Not mrMerchantInfo.staff Is Nothing Then
                                                  asAccount.AccountBalance = mrMerchantInfo.staff.store_balance
                                                  asAccount.StoreName = mrMerchantInfo.staff.username
                                              End If
                                          End If
                                      Catch

                                      End Try
                                  End Sub)

        Catch
            'Not too bad.
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions from the web call reach the caller here. Return Nothing yields 0D when there is
    ''' no token or no staff data, so a 0 result can also mean no data.
    ''' </summary>
    Public Shared Function QueryBalance(ByVal asAccount As AccountSettings) As Decimal
        If Not String.IsNullOrEmpty(asAccount.AuthToken) Then
            Dim mrMerchantInfo As MerchantMeResponse = LAWebService.GetMerchantInfo(asAccount.AuthToken)
            If Not mrMerchantInfo Is Nothing AndAlso Not mrMerchantInfo.staff Is Nothing Then
                asAccount.AccountBalance = mrMerchantInfo.staff.store_balance
                asAccount.StoreName = mrMerchantInfo.staff.username
                Return asAccount.AccountBalance
            End If
        End If
        Return Nothing
    End Function

End Class
