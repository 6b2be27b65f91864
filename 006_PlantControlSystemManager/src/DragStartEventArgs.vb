Namespace Global.Valtatia.Controls

    ''' <summary>
    ''' Raised when the user starts to drag a control. The handler gives the Data to carry, or
    ''' sets Cancel to stop the drag.
    ''' </summary>
    Public Class DragStartEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Public Property Data() As Object

    End Class

End Namespace
