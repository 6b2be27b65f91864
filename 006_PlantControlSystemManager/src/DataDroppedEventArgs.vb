Namespace Global.Valtatia.Controls

    ''' <summary>
    ''' Raised on the control that data dragged from another control was dropped on.
    ''' </summary>
    Public Class DataDroppedEventArgs
        Inherits EventArgs

        Private ReadOnly m_objData As Object

        Public Sub New(ByVal objData As Object)
            m_objData = objData
        End Sub

        ''' <summary>
        ''' The Data that the DragStart handler of the dragged control gave.
        ''' </summary>
        Public ReadOnly Property Data() As Object
            Get
                Return m_objData
            End Get
        End Property

    End Class

End Namespace
