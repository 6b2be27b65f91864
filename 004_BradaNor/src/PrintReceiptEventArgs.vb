''' <summary>
''' Immutable event data pairing a receipt's type with its text. The Friend constructor fixes both
''' values, so only this assembly can create instances.
''' </summary>
Public Class PrintReceiptEventArgs
    Inherits System.EventArgs

    Private m_rtType As ReceiptType
    Private m_strReceipt As String

    Friend Sub New(ByVal rtType As ReceiptType, ByVal strReceipt As String)
        m_rtType = rtType
        m_strReceipt = strReceipt
    End Sub

    Public ReadOnly Property [Type]() As ReceiptType
        Get
            Return m_rtType
        End Get
    End Property

    Public ReadOnly Property Receipt() As String
        Get
            Return m_strReceipt
        End Get
    End Property

End Class
