''' <summary>
''' Holds one staff record, with id, username and store balance, under staff.
''' </summary>
Friend Class MerchantMeResponse
    Public Property [staff] As MerchantMeStaffResponse
End Class

Friend Class MerchantMeStaffResponse
    Public Property id As Integer
    Public Property username As String
    Public Property store_balance As Decimal
End Class
