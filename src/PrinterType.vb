''' <summary>
''' Identifies how output reaches a printer: Windows default, Windows, OPOS, direct or raw.
''' </summary>
Public Enum PrinterType
    WindowsDefault = 0
    Windows = 1
    Opos = 2
    Direct = 3
    Raw = 4
End Enum
