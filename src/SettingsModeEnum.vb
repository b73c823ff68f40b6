''' <summary>
''' Chooses whether settings apply per machine or per user.
''' </summary>
Public Enum SettingsModeEnum
    PerMachine = 0
    PerUser = 1
End Enum
