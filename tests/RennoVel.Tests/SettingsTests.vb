''' <summary>
''' Three tests each start from deleted settings files and check the clsSettings save and load round
''' trip. The first checks that saved accounts load back while their password and token never appear
''' as plain text in the file. The second checks that a corrupted live file still loads the last
''' saved values, and the third that the old single-account elements are read as one account. They
''' run in the "Program" collection because clsSettings.SettingsFile and modMain.Settings are shared
''' by every test.
''' </summary>
<Collection("Program")>
Public Class SettingsTests

    <Fact>
    Public Sub SavedSettingsLoadBackWithTheirAccounts()
        TestSupport.ResetSettings()
        Dim sSettings As clsSettings = clsSettings.LoadSettings()
        sSettings.ProxyHost = "proxy.local"
        sSettings.PrinterType = PrinterType.Raw
        sSettings.Accounts.Add(New AccountSettings("token-1", "staff@example.com", "secret"))
        sSettings.SaveSettings()

        Dim strXml As String = File.ReadAllText(clsSettings.SettingsFile)
        ' The token and password must not appear in the saved XML, yet the asserts below read them
        ' back unchanged, so SaveSettings must encode them and LoadSettings must decode them.
        Assert.DoesNotContain("secret", strXml)
        Assert.DoesNotContain("token-1", strXml)

        Dim sLoaded As clsSettings = clsSettings.LoadSettings()
        Assert.Equal("proxy.local", sLoaded.ProxyHost)
        Assert.Equal(PrinterType.Raw, sLoaded.PrinterType)
        Assert.Equal(1, sLoaded.Accounts.Count)
        Assert.Equal("token-1", sLoaded.Accounts(0).AuthToken)
        Assert.Equal("staff@example.com", sLoaded.Accounts(0).UserName)
        Assert.Equal("secret", sLoaded.Accounts(0).Password)
    End Sub

    <Fact>
    Public Sub BrokenLiveFileFallsBackToTheBackup()
        TestSupport.ResetSettings()
        Dim sSettings As clsSettings = clsSettings.LoadSettings()
        sSettings.EmailServer = "mail.local"
        sSettings.SaveSettings()
        ' Only the live file is broken here, and ResetSettings removed any older backup, so the
        ' assertion passes only if LoadSettings reads the backup left by the SaveSettings call
        ' above.
        File.WriteAllText(clsSettings.SettingsFile, "<Settings><broken")

        Assert.Equal("mail.local", clsSettings.LoadSettings().EmailServer)
    End Sub

    <Fact>
    Public Sub OldSingleAccountElementsAreUpgradedIntoAccounts()
        TestSupport.ResetSettings()
        ' This is the old layout, with the token and password as direct children of Settings and
        ' encrypted by Crypto.Encrypt; the asserts below expect LoadSettings to turn it into a
        ' single entry in Accounts.
        File.WriteAllText(clsSettings.SettingsFile,
            "<?xml version=""1.0""?><Settings>" &
            "<AuthToken>" & Crypto.Encrypt("old-token") & "</AuthToken>" &
            "<UserName>old@example.com</UserName>" &
            "<Password>" & Crypto.Encrypt("old-password") & "</Password>" &
            "</Settings>")

        Dim sLoaded As clsSettings = clsSettings.LoadSettings()
        Assert.Equal(1, sLoaded.Accounts.Count)
        Assert.Equal("old-token", sLoaded.Accounts(0).AuthToken)
        Assert.Equal("old@example.com", sLoaded.Accounts(0).UserName)
        Assert.Equal("old-password", sLoaded.Accounts(0).Password)
    End Sub

End Class
