''' <summary>
''' Holds shared declarations: the tender mode choice between earning points, spending points or
''' neither, the update manifest location and updater file name, display colours for spend and earn
''' modes, SMS and link-shortening settings, and a 200 by 200 size for emailed QR codes.
''' </summary>
Public Module modDeclarations
    Public Enum TenderModeEnum
        EarnPoints
        SpendPoints
        None
    End Enum

    Public Const UPDATE_MANIFEST_URL As String = "http://www.updates.example/cosu/AdvanceInstaller/RennoVel Pos/update.txt"
    Public Const UPDATE_EXE_FILE As String = "RennoVel Updater.exe"

    Public Const COLOR_SPEND_POINTS As Integer = &HFF4FC0BE
    Public Const COLOR_EARN_POINTS As Integer = &HFFFBE086

    Friend Const SMS_LANDING_PAGE As String = "http://app.rewards.example/guest/{0}"
    Friend Const SMS_GATEWAY_USER As String = "demo_user"
    Friend Const SMS_GATEWAY_PASS As String = "YOUR_SMS_GATEWAY_PASSWORD"
    Friend Const BITLY_API_USER As String = "demo_user"
    Friend Const BITLY_API_KEY As String = "YOUR_BITLY_API_KEY"

    Public Const EMAIL_QR_CODE_WIDTH As Integer = 200
    Public Const EMAIL_QR_CODE_HEIGHT As Integer = 200
End Module
