''' <summary>
''' Declares the public class, which defines no members or behavior here.
''' </summary>
Public Class frmTemplate

End Class
