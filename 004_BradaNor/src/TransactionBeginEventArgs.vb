''' <summary>
''' Immutable event data describing a transaction as it starts: its type, the purchase amount and
''' the cash-out amount. The Friend constructor captures all three, and read-only properties expose
''' them.
''' </summary>
Public Class TransactionBeginEventArgs
    Inherits System.EventArgs

    Private m_intType As TransactionType
    Private m_decAmount As Decimal
    Private m_decCashOut As Decimal

    ''' <summary>
    ''' Values are stored as given, with no range check on either amount.
    ''' </summary>
    Friend Sub New(ByVal intType As TransactionType, ByVal decAmount As Decimal, ByVal decCashOut As Decimal)
        m_intType = intType
        m_decAmount = decAmount
        m_decCashOut = decCashOut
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

End Class
