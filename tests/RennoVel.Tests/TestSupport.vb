' Test helper: the program keeps its state in modMain.Settings and in the settings folder, so the
' tests that touch either run one at a time in the "Program" collection.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestSupport

    ''' <summary>
    ''' Removes the settings files and gives the program fresh default settings.
    ''' </summary>
    Public Sub ResetSettings()
        File.Delete(clsSettings.SettingsFile)
        File.Delete(clsSettings.SettingsFileBackup)
        modMain.Settings = clsSettings.LoadSettings()
    End Sub

End Module
