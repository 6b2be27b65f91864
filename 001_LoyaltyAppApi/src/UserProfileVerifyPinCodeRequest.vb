''' <summary>
''' Pairs an authentication token with the PIN code to check, as strings.
''' </summary>
Friend Class UserProfileVerifyPinCodeRequest

#Region "Objects"

    Public Property authentication_token As String
    Public Property pin_code As String

#End Region

End Class
