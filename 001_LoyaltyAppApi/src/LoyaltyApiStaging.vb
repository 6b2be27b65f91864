''' <summary>
''' Supplies the staging host as BaseUri for LoyaltyApiBase; everything else is inherited, and COM
''' gets no class interface.
''' </summary>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class LoyaltyApiStaging
    Inherits LoyaltyApiBase
    Protected Overrides ReadOnly Property BaseUri() As String
        Get
            Return "https://staging.loyaltyapp.com.au/"
        End Get
    End Property
End Class
