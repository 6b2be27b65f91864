''' <summary>
''' Carries a question text and its list of allowed responses from an event raiser to its handlers.
''' </summary>
Friend Class QuestionAskedEventArgs
Inherits EventArgs
    Private m_strQuestion As String
    Private m_lstResponses As New List(Of String)
    Friend Sub New(ByVal strQuestion As String, ByVal ParamArray astrResponses() As String)
        m_strQuestion = strQuestion
        m_lstResponses.AddRange(astrResponses)
    End Sub
    Public ReadOnly Property Question() As String
        Get
            Return m_strQuestion
        End Get
    End Property
    Public ReadOnly Property Responses() As List(Of String)
        Get
            ' Returns the stored list itself, not a copy, so handlers can change it.
            Return m_lstResponses
        End Get
    End Property
End Class
