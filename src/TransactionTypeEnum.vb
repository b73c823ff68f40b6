''' <summary>
''' Kinds of transaction, with Unknown set apart from the sequential codes.
''' </summary>
Public Enum TransactionTypeEnum
    PayWithCash = 0
    PayWithPoints = 1
    Refund = 2
    Unknown = &HFF
End Enum
