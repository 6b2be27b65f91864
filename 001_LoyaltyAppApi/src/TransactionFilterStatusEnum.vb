''' <summary>
''' Status choices for filtering transactions, with Any as the zero default.
''' </summary>
Public Enum TransactionFilterStatusEnum As Integer

#Region "Values"

    Any = 0
    Pending = 1
    Complete = 2

#End Region

End Enum
