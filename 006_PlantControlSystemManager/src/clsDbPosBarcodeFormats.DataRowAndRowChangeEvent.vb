' Defines a typed row and a row-change event argument for a barcode-format table. The row casts
' its owning table to clsDtPosBarcodeFormats once, at construction, and each property reads or
' writes its column through that stored table reference. The event argument pairs one such row
' with the DataRowAction applied to it.
Partial Friend NotInheritable Class clsDbPosBarcodeFormats

    Friend Class clsDrPosBarcodeFormats : Inherits DataRow

        Private m_dtPosBarcodeFormats As clsDtPosBarcodeFormats

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Rows come from the table through a DataRowBuilder, so this cast throws
            ' InvalidCastException if the table is not a clsDtPosBarcodeFormats.
            m_dtPosBarcodeFormats = CType(Me.Table, clsDtPosBarcodeFormats)
        End Sub

        Public Property ID() As Integer
            Get
                ' CType throws on a DBNull cell, so reading any of these properties needs a
                ' non-null value.
                Return CType(Me(m_dtPosBarcodeFormats.IDColumn), Integer)
            End Get
            Set(value As Integer)
                Me(m_dtPosBarcodeFormats.IDColumn) = value
            End Set
        End Property

        Public Property PrefixMatch() As String
            Get
                Return CType(Me(m_dtPosBarcodeFormats.PrefixMatchColumn), String)
            End Get
            Set(value As String)
                Me(m_dtPosBarcodeFormats.PrefixMatchColumn) = value
            End Set
        End Property

        Public Property DataFormat() As String
            Get
                Return CType(Me(m_dtPosBarcodeFormats.DataFormatColumn), String)
            End Get
            Set(value As String)
                Me(m_dtPosBarcodeFormats.DataFormatColumn) = value
            End Set
        End Property

    End Class

    '===============================================================================================================

    Friend Class clsDtPosBarcodeFormatsRowChangeEventArgs : Inherits EventArgs
        Private eventRow As clsDrPosBarcodeFormats
        Private eventAction As DataRowAction
        ''' <summary>
        ''' Row and action are set only here and exposed read-only.
        ''' </summary>
        Public Sub New(row As clsDrPosBarcodeFormats, action As DataRowAction)
            eventRow = row
            eventAction = action
        End Sub
        Public ReadOnly Property Row As clsDrPosBarcodeFormats
            Get
                Return eventRow
            End Get
        End Property
        Public ReadOnly Property Action As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class

End Class
