''' <summary>
''' Adds a PIN verification value to the staff session request fields.
''' </summary>
Friend Class MerchantSessionsStaffPinRequest
    Inherits MerchantSessionsStaffRequest

#Region "Objects"

    Public Property pin_code_verification As String

#End Region

End Class
