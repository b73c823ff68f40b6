' Holds the application's settings as one object that is written to and read from XML, in a folder
' chosen by a registry value. LoadSettings tries the live file, then the backup, then falls back
' to defaults. SaveSettings writes the backup copy before the live one. During loading, three
' legacy elements (AuthToken, UserName, Password) are captured through write-only setters, and
' once all three have arrived they are merged into Accounts as a single AccountSettings entry.
' Outside code cannot construct the class directly, so instances come from LoadSettings.
Imports System.IO
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Threading
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports System.IO.Ports

<Serializable(), XmlRoot("Settings")> _
Public Class clsSettings

    Private Sub New()

    End Sub

    Public Property WebServiceSource As WebServiceSource = WebServiceSource.Production
    Public Property WebServiceCustomURI As String = "https://app.rennovel.com.au/"
    <XmlIgnore()> _
    Public Property DeviceUid As Guid = Guid.NewGuid()
    ''' <summary>
    ''' Serialised, so the random default only survives for a brand-new settings object; a loaded
    ''' file replaces it with the stored token.
    ''' </summary>
    Public Property DeviceToken As String = Guid.NewGuid.ToString()
    Public Property UseProxy As Boolean = False
    Public Property ProxyMethod As ProxyMethodEnum = ProxyMethodEnum.ManualProxy
    Public Property ProxyHost As String = String.Empty
    Public Property ProxyPort As Integer = 8080
    Public Property ButtonPosX As Integer = 0
    Public Property ButtonPosY As Integer = 0
    Public Property OperatorTimeOutMode As OperatorTimeOutMode = OperatorTimeOutMode.Never
    Public Property OperatorTimeOutSeconds As Integer = 300
    Public Property AdministratorPasswordRequired As Boolean = False
    Public Property AdministratorPasswordHash As String = ""
    Public Property PrinterEnable As Boolean = False
    Public Property PrinterName As String = "(default printer)"
    Public Property PrinterType As PrinterType = PrinterType.WindowsDefault
    Public Property PrinterPaperManual As Boolean = False
    Public Property PrinterPaperLeft As Integer = 0
    Public Property PrinterPaperTop As Integer = 0
    Public Property PrinterPaperWidth As Integer = 270
    Public Property EmailServer As String = ""
    Public Property EmailPort As Integer = 25
    Public Property EmailUseSsl As Boolean = False
    Public Property EmailUsername As String = ""
    Public Property EmailPassword As String = ""
    Public Property EmailFrom As String = ""
    Public Property CustomerQrEnable As Boolean = False
    Public Property CustomerQrPosX As Integer = 0
    Public Property CustomerQrPosY As Integer = 0
    Public Property StoreMultiplier As Decimal = 1
    Public Property DirectPrintComPort As String = ""
    Public Property DirectPrintBaudRate As Integer = 9600
    Public Property DirectPrintParity As Ports.Parity = Ports.Parity.None
    Public Property DirectPrintDataBits As Integer = 8
    Public Property DirectPrintStopBits As Ports.StopBits = Ports.StopBits.One
    Public Property DirectPrintWidthDots As Integer = 512
    Public Property DirectPrintCutDots As Integer = 48
    Public Property RawPrintWidthDots As Integer = 512
    Public Property RawPrintCutDots As Integer = 48
    <XmlArrayItem(ElementName:="Account")> _
    Public Property Accounts As List(Of AccountSettings) = New List(Of AccountSettings)

    ' Sneaky upgrade stuff, don't worry about this :-)
    ' Upgrades v1.4.x
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <XmlElement("AuthToken")> _
    Public Property _AuthToken_Upgrade As String
        Get
            ' Returning Nothing, together with ShouldSerialize_AuthToken_Upgrade returning False,
            ' means this element is only ever read from old files and never written back, so it
            ' disappears after the next save.
            Return Nothing
        End Get
        Set(value As String)
            ' The stored value is passed through Crypto.Decrypt before being held. ProcessUpgrade
            ' is called from every legacy setter because the serialiser may set them in any order.
            m_strUpgradeAuthToken = Crypto.Decrypt(value)
            ProcessUpgrade()
        End Set
    End Property
    Private m_strUpgradeAuthToken As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <XmlElement("UserName")> _
    Public Property _UserName_Upgrade As String
        Get
            Return Nothing
        End Get
        Set(value As String)
            m_strUpgradeUserName = value
            ProcessUpgrade()
        End Set
    End Property
    Private m_strUpgradeUserName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <XmlElement("Password")> _
    Public Property _Password_Upgrade As String
        Get
            Return Nothing
        End Get
        Set(value As String)
            m_strUpgradePassword = Crypto.Decrypt(value)
            ProcessUpgrade()
        End Set
    End Property
    Private m_strUpgradePassword As String
    ' Disable serialising filler properties
    Public Function ShouldSerialize_AuthToken_Upgrade() As Boolean
        Return False
    End Function
    Public Function ShouldSerialize_UserName_Upgrade() As Boolean
        Return False
    End Function
    Public Function ShouldSerialize_Password_Upgrade() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Waits until all three legacy values are non-empty. For example, if AuthToken arrives first
    ''' and then UserName, nothing happens; when Password then arrives, exactly one account is
    ''' added.
    ''' </summary>
    Private Sub ProcessUpgrade()
        ' If we have all the bits and pieces, make the change immediately
        If Not String.IsNullOrEmpty(m_strUpgradeAuthToken) AndAlso Not String.IsNullOrEmpty(m_strUpgradeUserName) AndAlso Not String.IsNullOrEmpty(m_strUpgradePassword) Then
            ' Guards against adding a duplicate account if a setter is called again after the
            ' account has already been created.
            If Not m_blnUpgradeCaptured Then
                Accounts.Add(New AccountSettings(m_strUpgradeAuthToken, m_strUpgradeUserName, m_strUpgradePassword))
                m_blnUpgradeCaptured = True
            End If
        End If
    End Sub
    Private m_blnUpgradeCaptured As Boolean

#Region "Per/user and per-machine settings"

    ''' <summary>
    ''' Both writes go through SaveSettingsToFile, which swallows its own errors, so this method
    ''' gives no sign that a save failed.
    ''' </summary>
    Public Sub SaveSettings()
        ' Save a backup before writing the live one - this minimises file corruption
        SaveSettingsToFile(SettingsFileBackup, Me)
        ' The live file is written last, so if this write is interrupted, the backup already holds
        ' the same content for LoadSettings to fall back on.
        SaveSettingsToFile(SettingsFile, Me)
    End Sub

    Public Shared Function LoadSettings() As clsSettings
        Dim objSettings As clsSettings
        ' Read from the live settings file
        If File.Exists(SettingsFile) Then
            ' The backup is only consulted when the live file exists but fails to load; if the
            ' live file is missing, defaults are used even if a backup exists.
            objSettings = LoadSettingsFromFile(SettingsFile)
            If objSettings Is Nothing Then
                ' Failing that, try the backup
                objSettings = LoadSettingsFromFile(SettingsFileBackup)
                If objSettings Is Nothing Then
                    ' Failing that, go for the default
                    objSettings = New clsSettings
                End If
            End If
        Else
            objSettings = New clsSettings
        End If
        Return objSettings
    End Function

    ''' <summary>
    ''' Returns Nothing instead of throwing when the file is missing, locked or malformed, and
    ''' callers rely on that Nothing to move to the next fallback.
    ''' </summary>
    Private Shared Function LoadSettingsFromFile(ByVal strFile As String) As clsSettings
        ' Note : any errors on deserialize and we just give up and return the default
        Dim xmlInstance As XmlSerializer
        Dim objSettings As clsSettings
        Try
            Using Stream As New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                xmlInstance = New XmlSerializer(GetType(clsSettings))
                objSettings = DirectCast(xmlInstance.Deserialize(Stream), clsSettings)
                Stream.Close()
            End Using
        Catch ex As Exception
            ' A single retry after half a second covers a brief lock held by another process; a
            ' second failure ends in Nothing.
            Thread.Sleep(500)
            Try
                Using Stream As New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                    xmlInstance = New XmlSerializer(GetType(clsSettings))
                    objSettings = DirectCast(xmlInstance.Deserialize(Stream), clsSettings)
                    Stream.Close()
                End Using
            Catch ex2 As Exception
                objSettings = Nothing
            End Try
        End Try
        Return objSettings
    End Function

    Private Shared Sub SaveSettingsToFile(ByVal strFile As String, ByVal objSettings As clsSettings)
        Dim objFileInfo As New FileInfo(strFile)
        Dim xmlInstance As XmlSerializer
        Try
            If Not objFileInfo.Directory.Exists Then
                objFileInfo.Directory.Create()
            End If
            ' FileMode.Create truncates any existing file, and FileShare.None blocks readers until
            ' the write is finished.
            Using Stream As New FileStream(objFileInfo.FullName, FileMode.Create, FileAccess.Write, FileShare.None)
                xmlInstance = New XmlSerializer(GetType(clsSettings))
                xmlInstance.Serialize(Stream, objSettings)
                Stream.Flush()
                Stream.Close()
            End Using
        Catch ex As Exception
            ' Retries once with the same steps, recreating the folder if needed; a second failure
            ' is silently dropped.
            Thread.Sleep(500)
            Try
                If Not objFileInfo.Directory.Exists Then
                    objFileInfo.Directory.Create()
                End If
                Using Stream As New FileStream(objFileInfo.FullName, FileMode.Create, FileAccess.Write, FileShare.None)
                    xmlInstance = New XmlSerializer(GetType(clsSettings))
                    xmlInstance.Serialize(Stream, objSettings)
                    Stream.Flush()
                    Stream.Close()
                End Using
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Each access re-reads the registry through SettingsFolder and SettingsMode, so the path can
    ''' change at runtime if the registry value changes.
    ''' </summary>
    Public Shared ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(SettingsFolder, "settings.xml")
        End Get
    End Property

    Public Shared ReadOnly Property SettingsFileBackup As String
        Get
            Return Path.Combine(SettingsFolder, "settings_backup.xml")
        End Get
    End Property

    Public Shared ReadOnly Property SettingsFolder As String
        Get
            ' Any SettingsMode value that matches neither case, such as an unexpected number
            ' stored in the registry, falls through to the per-machine folder below.
            Select Case SettingsMode
                ' Per-machine settings stored in a common area of the filesystem
                Case SettingsModeEnum.PerMachine
                    Return Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Rennovel"), "Rennovel POS Application")
                    ' Per-user settings stored in a private area of the filesystem
                Case SettingsModeEnum.PerUser
                    Return Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Rennovel"), "Rennovel POS Application")
            End Select
            ' Backup option - per machine settings
            Return Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Rennovel"), "Rennovel POS Application")
        End Get
    End Property

    ''' <summary>
    ''' Reads HKLM\SOFTWARE\RennoVel\SettingsMode, preferring the 64-bit registry view. A missing
    ''' key or missing value gives PerMachine.
    ''' </summary>
    Public Shared ReadOnly Property SettingsMode As SettingsModeEnum
        Get
            Dim rkRennoVel As RegistryKey
            Dim enmSettingsMode As SettingsModeEnum
            Dim keyParent As RegistryKey
            keyParent = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            If keyParent Is Nothing Then
                keyParent = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
            End If
            If keyParent Is Nothing Then
                keyParent = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Default)
            End If
            If keyParent IsNot Nothing Then
                rkRennoVel = keyParent.OpenSubKey("SOFTWARE\RennoVel")
                If rkRennoVel IsNot Nothing Then
                    ' The raw registry value is cast directly to the enum; the stored number must
                    ' match a SettingsModeEnum member for SettingsFolder to pick the per-user
                    ' folder.
                    enmSettingsMode = CType(rkRennoVel.GetValue("SettingsMode", SettingsModeEnum.PerMachine), SettingsModeEnum)
                    rkRennoVel.Close()
                Else
                    enmSettingsMode = SettingsModeEnum.PerMachine
                End If
                keyParent.Close()
            Else
                enmSettingsMode = SettingsModeEnum.PerMachine
            End If
            Return enmSettingsMode
        End Get
    End Property

#End Region

End Class
