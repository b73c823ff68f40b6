' Decides whether the operator must enter a PIN before a tender, based on
' Settings.OperatorTimeOutMode. A shared Stopwatch, started when the class is first used, measures
' the time since the last accepted PIN. A first-start flag forces a prompt on the first Configured
' check, whatever time has elapsed.
Option Strict On
Option Explicit On
Option Infer Off

Public Class PinTimeout

    Private Shared m_blnFirstStart As Boolean = True
    Private Shared m_swTimer As New Stopwatch

    Shared Sub New()
        ResetTimer()
    End Sub

    Public Shared Sub ResetTimer()
        m_swTimer.Reset()
        m_swTimer.Start()
    End Sub

    Public Shared Function Verify(ByVal tmeTenderMode As modDeclarations.TenderModeEnum, ByVal asAccount As AccountSettings) As Boolean
        Select Case modMain.Settings.OperatorTimeOutMode
            Case OperatorTimeOutMode.Never
                'Good to go.
                Return True
            Case OperatorTimeOutMode.Configured
                ' Example: with OperatorTimeOutSeconds = 60 and 75 s elapsed since the last reset,
                ' 75 >= 60, so the PIN form is shown; at 30 s the call returns True without a
                ' prompt.
                If m_blnFirstStart OrElse m_swTimer.Elapsed.TotalSeconds >= modMain.Settings.OperatorTimeOutSeconds Then
                    Return DoPin(tmeTenderMode, asAccount)
                Else
                    'Good to go.
                    Return True
                End If
            Case OperatorTimeOutMode.Always
                Return DoPin(tmeTenderMode, asAccount)
            ' Any mode not listed above denies the tender.
            Case Else
                Return False
        End Select
    End Function

    Private Shared Function DoPin(ByVal tmeTenderMode As modDeclarations.TenderModeEnum, ByVal asAccount As AccountSettings) As Boolean
        Debug.Print("Pin Verification Required.")
        Using fPin As New frmPin
            fPin.TenderMode = tmeTenderMode
            fPin.Account = asAccount
            If fPin.ShowDialog(modMain.g_bButton) = Windows.Forms.DialogResult.OK Then
                ' Only an OK result clears the first-start flag and restarts the window. A
                ' cancelled dialog changes neither, so the next Verify prompts again.
                m_blnFirstStart = False
                ResetTimer()
                Return True
            Else
                Return False
            End If
        End Using
    End Function
End Class
