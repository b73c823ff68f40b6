''' <summary>
''' States of a transaction, with Unknown set apart from the sequential codes.
''' </summary>
Public Enum TransactionStatusEnum
    Pending = 0
    Complete = 1
    Cancelled = 2
    Unknown = &HFF
End Enum
