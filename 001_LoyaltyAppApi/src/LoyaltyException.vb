Public Class LoyaltyException
    Inherits Exception

#Region "Properties"

    Public ReadOnly Property ErrorCode As String
        Get
            Return _ErrorCode
        End Get
    End Property
    Dim _ErrorCode As String

    Public ReadOnly Property Errors As String()
        Get
            Return _Errors
        End Get
    End Property
    Dim _Errors As String()

#End Region

#Region "Methods"

    ''' <summary>
    ''' Creates a new LoyaltyException exception from a CallResult
    ''' </summary>
    ''' <param name="crResult"></param>
    Friend Sub New(ByVal crResult As CallResult)
        ' The message joins every error with "; ", so errors "a" and "b" read "a; b". An empty
        ' errors list gives an empty message.
        MyBase.New(String.Join("; ", If(crResult.errors Is Nothing, New String() {}, crResult.errors.ToArray)))

        _ErrorCode = crResult.error_code
        _Errors = If(crResult.errors Is Nothing, New String() {}, crResult.errors.ToArray)
    End Sub

    ''' <summary>
    ''' Creates a new LoyaltyException exception from a CallError
    ''' </summary>
    ''' <param name="ceError"></param>
    Friend Sub New(ByVal ceError As CallError)
        ' Single-error form. The call status becomes the error code, and Errors holds exactly one
        ' entry.
        MyBase.New(ceError.error)

        _ErrorCode = ceError.status
        _Errors = {ceError.error}
    End Sub

    ''' <summary>
    ''' Creates a new LoyaltyException exception
    ''' </summary>
    ''' <param name="strCode">Error code</param>
    ''' <param name="strMessage">Exception message</param>
    Friend Sub New(ByVal strCode As String, ByVal strMessage As String)
        ' Errors always mirrors the message, so callers can read Errors the same way for every
        ' constructor.
        MyBase.New(strMessage)

        _ErrorCode = strCode
        _Errors = {strMessage}
    End Sub

#End Region

End Class
