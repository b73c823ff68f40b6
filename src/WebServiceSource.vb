''' <summary>
''' Selects whether the production web service address or a custom one is used.
''' </summary>
Public Enum WebServiceSource
    Production = 0
    Custom = 1
End Enum
