''' <summary>
''' Immutable event data for a failed transaction, carrying its type, purchase and cash-out amounts
''' and a description of the error, all set once by the Friend constructor.
''' </summary>
Public Class TransactionErrorEventArgs
    Inherits System.EventArgs

    Private m_intType As TransactionType
    Private m_decAmount As Decimal
    Private m_decCashOut As Decimal
    Private m_strErrorText As String


    ''' <summary>
    ''' ErrorText is kept exactly as passed, so it is Nothing if the caller passes Nothing, unlike
    ''' TransactionResult, which defaults it to an empty string.
    ''' </summary>
    Friend Sub New(ByVal intType As TransactionType, ByVal decAmount As Decimal, ByVal decCashOut As Decimal, ByVal strErrorText As String)
        m_intType = intType
        m_decAmount = decAmount
        m_decCashOut = decCashOut
        m_strErrorText = strErrorText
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

    Public ReadOnly Property ErrorText() As String
        Get
            Return m_strErrorText
        End Get
    End Property

End Class
