''' <summary>
''' Transaction kinds, with PayWithCash as the zero default and Unknown at 255.
''' </summary>
Public Enum TransactionTypeEnum As Integer

#Region "Values"

    PayWithCash = 0
    PayWithPoints = 1
    Refund = 2
    Unknown = 255

#End Region

End Enum
