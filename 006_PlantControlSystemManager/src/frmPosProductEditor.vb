''' <summary>
''' Declares a class with an empty body, adding no fields or methods.
''' </summary>
Public Class frmPosProductEditor

End Class
