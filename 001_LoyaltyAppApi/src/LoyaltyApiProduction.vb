''' <summary>
''' The production service. Its address is the LOYALTY_API_URI environment variable of the program
''' that uses it, else the loyalty service stand-in on loopback port 5080 (README: Stand-ins).
''' </summary>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class LoyaltyApiProduction
    Inherits LoyaltyApiBase
    Protected Overrides ReadOnly Property BaseUri() As String
        Get
            Return If(Environment.GetEnvironmentVariable("LOYALTY_API_URI"), "http://127.0.0.1:5080/")
        End Get
    End Property
End Class
