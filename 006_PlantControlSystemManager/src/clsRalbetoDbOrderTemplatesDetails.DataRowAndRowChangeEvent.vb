Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails

    Partial Friend Class clsRalbetoDrOrderTemplatesDetails
        Inherits DataRow

        ''' <summary>
        ''' Rows are built by their table through a DataRowBuilder. The cast assumes the owning
        ''' table is a clsRalbetoDtOrderTemplatesDetails and throws InvalidCastException otherwise.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            ' The base constructor attaches the row to its table, so it has to run before Me.Table
            ' is read on the next line.
            MyBase.New(rb)

            ' The typed table is cached once, so each property below indexes by its DataColumn
            ' object instead of looking the column up by name.
            Me.m_dtOrderTemplatesDetails = CType(Me.Table, clsRalbetoDtOrderTemplatesDetails)
        End Sub

        Public Property OrderTemplateID() As Integer
            Get
                ' A DBNull in this column fails the Integer cast with a plain
                ' InvalidCastException; unlike OrderTemplateItemType, there is no null check and
                ' no wrapping.
                Return CType(Me(Me.m_dtOrderTemplatesDetails.OrderTemplateIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Assigning through the DataColumn indexer lets the table apply its column type,
                ' constraints and change events to the new value.
                Me(Me.m_dtOrderTemplatesDetails.OrderTemplateIDColumn) = value
            End Set
        End Property

        Public Property ProductID() As Integer
            Get
                Return CType(Me(Me.m_dtOrderTemplatesDetails.ProductIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtOrderTemplatesDetails.ProductIDColumn) = value
            End Set
        End Property

        Public Property OrderTemplateQty() As Decimal
            Get
                ' The cast unboxes the stored value directly, so the column must hold a Decimal; a
                ' DBNull here throws InvalidCastException.
                Return CType(Me(Me.m_dtOrderTemplatesDetails.OrderTemplateQtyColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtOrderTemplatesDetails.OrderTemplateQtyColumn) = Value
            End Set
        End Property

        Public Property OrderTemplatePrice() As Decimal
            Get
                ' The price is read the same way as the quantity, and a DBNull in this column also
                ' ends in InvalidCastException.
                Return CType(Me(Me.m_dtOrderTemplatesDetails.OrderTemplatePriceColumn), Decimal)
            End Get
            Set(Value As Decimal)
                Me(Me.m_dtOrderTemplatesDetails.OrderTemplatePriceColumn) = Value
            End Set
        End Property

        Public Property OrderTemplateNote() As String
            Get
                ' The note has no IsNull helper or exception wrapping, so a DBNull here surfaces
                ' as a raw InvalidCastException.
                Return CType(Me(Me.m_dtOrderTemplatesDetails.OrderTemplateNoteColumn), String)
            End Get
            Set(Value As String)
                Me(Me.m_dtOrderTemplatesDetails.OrderTemplateNoteColumn) = Value
            End Set
        End Property

        Public Property OrderTemplateItemType() As String
            Get
                ' A DBNull value fails the String cast and is rethrown as StrongTypingException.
                ' Check IsOrderTemplateItemTypeNull first when the item type may be unset.
                Try
                    Return CType(Me(Me.m_dtOrderTemplatesDetails.OrderTemplateItemTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderTemplateItemType' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(Value As String)
                Me(Me.m_dtOrderTemplatesDetails.OrderTemplateItemTypeColumn) = Value
            End Set
        End Property

        Public Function IsOrderTemplateItemTypeNull() As Boolean
            ' IsNull tests the row's current value for DBNull without casting, which makes it the
            ' safe guard to call before the item-type getter.
            Return Me.IsNull(Me.m_dtOrderTemplatesDetails.OrderTemplateItemTypeColumn)
        End Function

        ''' <summary>
        ''' Clears the item type by storing DBNull; IsOrderTemplateItemTypeNull then returns True.
        ''' </summary>
        Public Sub SetOrderTemplateItemTypeNull()
            ' Convert.DBNull is the DBNull.Value singleton, the same marker that IsNull looks for.
            Me(Me.m_dtOrderTemplatesDetails.OrderTemplateItemTypeColumn) = Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the affected row and its DataRowAction to
    ''' OrderTemplatesDetailsRowChangeEventHandler; both are fixed at construction.
    ''' </summary>
    Friend Class clsRalbetoDtOrderTemplatesDetailsRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The row and action are assigned only in the constructor, so they stay the same for every
        ''' handler that receives these arguments.
        ''' </summary>
        Private eventRow As clsRalbetoDrOrderTemplatesDetails
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Neither argument is checked, so a Nothing row reaches handlers unchanged through the Row
        ''' property.
        ''' </summary>
        Public Sub New(ByVal row As clsRalbetoDrOrderTemplatesDetails, ByVal action As DataRowAction)
            MyBase.New()

            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrOrderTemplatesDetails
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells a handler whether the row was added, changed, deleted or committed, as the table
        ''' reported it.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
