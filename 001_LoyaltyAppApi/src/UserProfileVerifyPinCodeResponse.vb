''' <summary>
''' Carries a success flag and error text; brackets escape the VB keyword Error.
''' </summary>
Friend Class UserProfileVerifyPinCodeResponse

#Region "Objects"

    Public Property success As Boolean
    Public Property [error] As String

#End Region

End Class
