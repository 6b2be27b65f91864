''' <summary>
''' Type choices for filtering transactions, with Any as the zero default.
''' </summary>
Public Enum TransactionFilterTypeEnum As Integer

#Region "Values"

    Any = 0
    PayWithCash = 1
    PayWithPoints = 2

#End Region

End Enum
