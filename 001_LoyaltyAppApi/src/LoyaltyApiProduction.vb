''' <summary>
''' The production service. Its address is the LOYALTY_API_URI environment variable of the program
''' that uses it (on this machine the loyalty service stand-in on loopback, README: Stand-ins).
''' </summary>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class LoyaltyApiProduction
    Inherits LoyaltyApiBase
    Protected Overrides ReadOnly Property BaseUri() As String
        Get
            Return Environment.GetEnvironmentVariable("LOYALTY_API_URI")
        End Get
    End Property
End Class
