''' <summary>
''' Transaction states, with Pending as the zero default and Unknown at 255.
''' </summary>
Public Enum TransactionStatusEnum As Integer

#Region "Values"

    Pending = 0
    Complete = 1
    Cancelled = 2
    Unknown = 255

#End Region

End Enum
