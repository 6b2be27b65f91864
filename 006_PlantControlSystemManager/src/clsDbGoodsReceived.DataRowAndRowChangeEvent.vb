' Provides a typed row for the goods-received table that exposes one Boolean processed-flag
' column, and an event-args type that carries such a row with the DataRowAction that changed it.
' The property getter reads the cell through the table's column reference and turns a failed cast,
' as when the cell holds DBNull, into a StrongTypingException. Callers should therefore test
' IsfldGoodsReceivedProcessedNull before reading.
Partial Friend NotInheritable Class clsDbGoodsReceived

#Region "GoodsReceivedData Class Def"
#Region "GoodsReceivedRow Class Def"
    Partial Friend Class clsDrGoodsReceived
        Inherits DataRow

        Public Property fldGoodsReceivedProcessed() As Boolean
            Get
                Try
                    ' Casting DBNull to Boolean raises InvalidCastException, which is rethrown
                    ' below with the cast error kept as the inner exception.
                    Return CType(Me(Me.m_dtGoodsReceived.fldGoodsReceivedProcessedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldGoodsReceivedProcessed' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtGoodsReceived.fldGoodsReceivedProcessedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Lets callers detect DBNull first, since reading the property on such a cell throws.
        ''' </summary>
        Public Function IsfldGoodsReceivedProcessedNull() As Boolean
            Return Me.IsNull(Me.m_dtGoodsReceived.fldGoodsReceivedProcessedColumn)
        End Function

        Public Sub SetfldGoodsReceivedProcessedNull()
            ' Writing DBNull.Value is the only way to clear the cell, because the Boolean setter
            ' cannot express null.
            Me(Me.m_dtGoodsReceived.fldGoodsReceivedProcessedColumn) = System.Convert.DBNull
        End Sub

    End Class
#End Region

#Region "GoodsReceivedRowChangeEvent Class Def"
    Friend Class clsDtGoodsReceivedRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrGoodsReceived
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Row and action are stored as given, with no validation, so Nothing passes through to
        ''' handlers.
        ''' </summary>
        Public Sub New(ByVal row As clsDrGoodsReceived, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrGoodsReceived
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class
#End Region
#End Region

End Class
