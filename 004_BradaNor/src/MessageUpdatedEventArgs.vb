''' <summary>
''' Carries a single message string, set once in the constructor and read-only afterwards, to event
''' handlers.
''' </summary>
Friend Class MessageUpdatedEventArgs
Inherits EventArgs
    Private m_strMessage As String
    Friend Sub New(ByVal strMessage As String)
        m_strMessage = strMessage
    End Sub
    Public ReadOnly Property Message() As String
        Get
            Return m_strMessage
        End Get
    End Property
End Class
