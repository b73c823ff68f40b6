''' <summary>
''' Selects whether operator time-out never applies, follows configuration, or always applies.
''' </summary>
Public Enum OperatorTimeOutMode
    Never = 0
    Configured = 1
    Always = 2
End Enum
