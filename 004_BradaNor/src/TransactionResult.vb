''' <summary>
''' Holds the final status of a transaction together with optional error text, fixed at
''' construction.
''' </summary>
Public Class TransactionResult
    Private m_intStatus As TransactionStatus
    Private m_strErrorText As String

    Friend Sub New(ByVal intStatus As TransactionStatus)
        m_intStatus = intStatus
        ' Defaulting to an empty string means ErrorText is not Nothing when no text is given.
        m_strErrorText = ""
    End Sub
    Friend Sub New(ByVal intStatus As TransactionStatus, ByVal strErrorText As String)
        m_intStatus = intStatus
        m_strErrorText = strErrorText
    End Sub

    Public ReadOnly Property Result() As TransactionStatus
        Get
            Return m_intStatus
        End Get
    End Property

    Public ReadOnly Property ErrorText() As String
        Get
            Return m_strErrorText
        End Get
    End Property
End Class
