''' <summary>
''' Chooses the proxy source WebComms applies: manual host and port, or system settings.
''' </summary>
Public Enum ProxyMethodEnum
    ManualProxy = 0
    UseSystem = 1
End Enum
