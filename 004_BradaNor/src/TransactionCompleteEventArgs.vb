''' <summary>
''' Immutable event data reporting how a transaction finished: the same type and amounts as at its
''' start, plus a success flag and the reference and authorisation number strings. The Friend
''' constructor sets everything once, and it is only read afterwards.
''' </summary>
Public Class TransactionCompleteEventArgs
    Inherits System.EventArgs

    Private m_intType As TransactionType
    Private m_decAmount As Decimal
    Private m_decCashOut As Decimal
    Private m_blnSuccess As Boolean
    Private m_strReference As String
    Private m_strAuthNo As String

    ''' <summary>
    ''' The strTransactionReference argument is stored as Reference. No value is validated, so the
    ''' string fields hold exactly what the caller passed, including Nothing.
    ''' </summary>
    Friend Sub New(ByVal intType As TransactionType, ByVal decAmount As Decimal, ByVal decCashOut As Decimal, ByVal blnSuccess As Boolean, ByVal strTransactionReference As String, ByVal strAuthNo As String)
        m_intType = intType
        m_decAmount = decAmount
        m_decCashOut = decCashOut
        m_blnSuccess = blnSuccess
        m_strReference = strTransactionReference
        m_strAuthNo = strAuthNo
    End Sub

    Public ReadOnly Property [Type]() As TransactionType
        Get
            Return m_intType
        End Get
    End Property

    Public ReadOnly Property Amount() As Decimal
        Get
            Return m_decAmount
        End Get
    End Property

    Public ReadOnly Property CashOut() As Decimal
        Get
            Return m_decCashOut
        End Get
    End Property

    Public ReadOnly Property Success() As Boolean
        Get
            Return m_blnSuccess
        End Get
    End Property

    Public ReadOnly Property Reference() As String
        Get
            Return m_strReference
        End Get
    End Property

    Public ReadOnly Property AuthNo() As String
        Get
            Return m_strAuthNo
        End Get
    End Property

End Class
