' Stand-in for the Tyro terminal adapter (Tyro.Integ): a device stand-in with only the members that
' 004's clsEftposProviderTyro calls. No terminal or integration server is reached.
Namespace Domain

    Public Class POSInformation
        Public ReadOnly Property Vendor As String
        Public ReadOnly Property Product As String
        Public ReadOnly Property Version As String

        Public Sub New(ByVal strVendor As String, ByVal strProduct As String, ByVal strVersion As String)
            Vendor = strVendor : Product = strProduct : Version = strVersion
        End Sub
    End Class

    Public Class Receipt
        Public Property Text As String
        Public Property SignatureRequired As Boolean
    End Class

    Public Class [Error]
        Public Property ErrorMessage As String

        Public Function GetErrorMessage() As String
            Return ErrorMessage
        End Function
    End Class

    Public Class Question
        Public Property Text As String
        Public Property Answers As New List(Of String)
    End Class

    Public Class Transaction
        ''' <summary>APPROVED, DECLINED or CANCELLED.</summary>
        Public Property Result As String
        Public Property ReferenceNumber As String
        Public Property AuthorisationCode As String
    End Class

    Public Interface ISettlementResult
        Function ErrorOccurred() As Boolean
        Function GetError() As [Error]
        Function GetMessage() As String
    End Interface

End Namespace
