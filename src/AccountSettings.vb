''' <summary>
''' Holds one account's credentials, store name and balance, shaped for XML serialization. The
''' plaintext AuthToken and Password are excluded from the XML, and their values travel through the
''' proxy properties instead, which encrypt on read and decrypt on write through Crypto. The balance
''' is not serialized. Access to it is guarded by a lock on the instance, and it raises
''' BalanceChanged only when the stored value actually differs.
''' </summary>
Public Class AccountSettings
    Public Event BalanceChanged(decNewBalance As Decimal)
    Private m_decAccountBalance As Decimal

    ' Don't serialize the authentication token
    <System.Xml.Serialization.XmlIgnore()>
    Public Property AuthToken As String

    Public Property StoreName As String

    Public Property UserName As String

    ' Don't serialize the password
    <System.Xml.Serialization.XmlIgnore()>
    Public Property Password As String

    ' Initialize variables
    Public Sub New()
        ' Every string starts as empty rather than Nothing, so the proxy getters and ToString have
        ' a string to work with.
        AuthToken = String.Empty
        StoreName = String.Empty
        UserName = String.Empty
        Password = String.Empty
    End Sub

    ' Initialize variables
    Public Sub New(strAuthToken As String, strUserName As String, strPassword As String)
        ' StoreName keeps this empty default because no argument supplies it.
        AuthToken = String.Empty
        StoreName = String.Empty
        UserName = String.Empty
        Password = String.Empty

        ' Arguments are stored as given, so a Nothing argument replaces the empty default.
        Me.AuthToken = strAuthToken
        Me.UserName = strUserName
        Me.Password = strPassword
    End Sub

    ' Serialize the encrypted Auth token instead of the plaintext Auth token
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.Xml.Serialization.XmlElement("AuthToken")>
    Public Property AuthToken_Proxy As String
        Get
            ' The XML serializer reads this when saving, storing the encrypted token under the
            ' element name AuthToken.
            Return Crypto.Encrypt(Me.AuthToken)
        End Get
        Set(value As String)
            ' The XML serializer calls this when loading. Stored text that is not valid Base64
            ' makes Convert.FromBase64String inside Decrypt throw.
            Me.AuthToken = Crypto.Decrypt(value)
        End Set
    End Property

    ' Serialize the encrypted password instead of the plaintext password
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.Xml.Serialization.XmlElement("Password")>
    Public Property Password_Proxy As String
        Get
            Return Crypto.Encrypt(Me.Password)
        End Get
        Set(value As String)
            Me.Password = Crypto.Decrypt(value)
        End Set
    End Property

    ' Don't serialize the balance - it is not being saved
    <System.Xml.Serialization.XmlIgnore()>
    Public Property AccountBalance As Decimal
        Get
            ' The getter and setter lock the same instance, so a Decimal is never read halfway
            ' through an update.
            SyncLock Me
                Return m_decAccountBalance
            End SyncLock
        End Get
        Set(value As Decimal)
            SyncLock Me
                ' Decimal equality ignores scale, so setting 10.0 and then 10.00 raises
                ' BalanceChanged only once.
                If m_decAccountBalance <> value Then
                    m_decAccountBalance = value
                    ' The event is raised while the lock is still held, so handlers run on the
                    ' setting thread inside it.
                    RaiseEvent BalanceChanged(m_decAccountBalance)
                End If
            End SyncLock
        End Set
    End Property

    ' Display the user name in the combo box
    Public Overrides Function ToString() As String
        Return Me.UserName
    End Function

End Class
