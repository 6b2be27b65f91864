' Gives typed read, write and null-test access to the transaction ID, delivery quantity, weight,
' side and price cells of one delivery-item row. It also defines an event argument that pairs such
' a row with the DataRowAction that happened to it. Each property indexes the underlying DataRow
' with a column object taken from m_dtDeliveryItems. Each column also has an IsNull test and a
' SetNull method, and the getters throw on DBNull, so callers must test IsNull first for any
' column that may be empty.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Partial Friend NotInheritable Class clsDbDeliveryItems

    Partial Friend Class clsDrDeliveryItems
        Inherits DataRow

        ''' <summary>
        ''' Table object whose column references index every accessor in this row class, so it must
        ''' refer to the table before any property or null method runs.
        ''' </summary>
        Private m_dtDeliveryItems As clsDtDeliveryItems

        Public Property fldTransactionID() As Long
            Get
                Try
                    ' CType fails with InvalidCastException when the cell holds DBNull; the catch
                    ' rethrows it as StrongTypingException with the cast error kept as the inner
                    ' exception.
                    Return CType(Me(Me.m_dtDeliveryItems.fldTransactionIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldTransactionID' in table 'dtDataTable' is DBNul" & _
                            "l.", e)
                End Try
            End Get
            Set(ByVal value As Long)
                ' Writing through the row indexer applies the column's type and constraints; this
                ' setter cannot store DBNull, so SetfldTransactionIDNull is the way to clear the
                ' cell.
                Me(Me.m_dtDeliveryItems.fldTransactionIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading fldTransactionID on any row whose ID may be unset, since the
        ''' getter throws instead of returning a default.
        ''' </summary>
        Public Function IsfldTransactionIDNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryItems.fldTransactionIDColumn)
        End Function

        Public Sub SetfldTransactionIDNull()
            ' Convert.DBNull is the value that IsNull tests for, so after this call
            ' IsfldTransactionIDNull returns True and the getter throws.
            Me(Me.m_dtDeliveryItems.fldTransactionIDColumn) = System.Convert.DBNull
        End Sub

        Public Property fldProductDeliveryQty() As Decimal
            Get
                Try
                    ' Same DBNull rule as the ID: an empty quantity cell makes this cast throw
                    ' rather than yield zero.
                    Return CType(Me(Me.m_dtDeliveryItems.fldProductDeliveryQtyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductDeliveryQty' in table 'dtDataTable' is DBN" & _
                            "ull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtDeliveryItems.fldProductDeliveryQtyColumn) = value
            End Set
        End Property

        Public Function IsfldProductDeliveryQtyNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryItems.fldProductDeliveryQtyColumn)
        End Function

        Public Sub SetfldProductDeliveryQtyNull()
            Me(Me.m_dtDeliveryItems.fldProductDeliveryQtyColumn) = System.Convert.DBNull
        End Sub

        Public Property fldDeliveryWeight() As Decimal
            Get
                Try
                    ' An empty weight cell throws here; test IsfldDeliveryWeightNull first if zero
                    ' and missing must be told apart.
                    Return CType(Me(Me.m_dtDeliveryItems.fldDeliveryWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldDeliveryWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtDeliveryItems.fldDeliveryWeightColumn) = value
            End Set
        End Property

        Public Function IsfldDeliveryWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryItems.fldDeliveryWeightColumn)
        End Function

        Public Sub SetfldDeliveryWeightNull()
            Me(Me.m_dtDeliveryItems.fldDeliveryWeightColumn) = System.Convert.DBNull
        End Sub

        Public Property fldSide() As String
            Get
                Try
                    ' A DBNull side cell also raises InvalidCastException here, so an empty side
                    ' is not read back as an empty string.
                    Return CType(Me(Me.m_dtDeliveryItems.fldSideColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSide' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtDeliveryItems.fldSideColumn) = value
            End Set
        End Property

        Public Function IsfldSideNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryItems.fldSideColumn)
        End Function

        Public Sub SetfldSideNull()
            Me(Me.m_dtDeliveryItems.fldSideColumn) = System.Convert.DBNull
        End Sub

        Public Property fldDeliveryPrice() As Decimal
            Get
                Try
                    ' An unset price throws here rather than reading as 0D.
                    Return CType(Me(Me.m_dtDeliveryItems.fldDeliveryPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldDeliveryPrice' in table 'dtDataTable' is DBNull." & _
                            "", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtDeliveryItems.fldDeliveryPriceColumn) = value
            End Set
        End Property

        Public Function IsfldDeliveryPriceNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryItems.fldDeliveryPriceColumn)
        End Function

        Public Sub SetfldDeliveryPriceNull()
            Me(Me.m_dtDeliveryItems.fldDeliveryPriceColumn) = System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtDeliveryItemsRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Row the event reports; it is fixed by the constructor and read only through Row.
        ''' </summary>
        Private eventRow As clsDrDeliveryItems

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are stored as given with no check, so a handler may receive Nothing for the
        ''' row.
        ''' </summary>
        Public Sub New(ByVal row As clsDrDeliveryItems, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrDeliveryItems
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
End Class
