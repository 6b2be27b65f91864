''' <summary>
''' The start-up status screen of the point-of-sale program that hosts these providers; the providers use only
''' its delegate for marshalling a status update onto the UI thread.
''' </summary>
Friend NotInheritable Class frmStartStatus
    Public Delegate Sub Setter()
End Class
