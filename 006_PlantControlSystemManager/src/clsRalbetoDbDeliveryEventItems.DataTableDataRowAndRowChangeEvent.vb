' Defines the typed table, typed row and row-change argument types for delivery-event items, where
' each row holds two integer IDs and a string identifier, none of which may be null. The table
' creates its three columns in InitClass and caches them in fields that InitVars later rebinds by
' name. The typed row reads and writes its values through those cached columns. Row changes and
' deletions raised by the base DataTable are re-raised as typed events that carry the typed row
' and its action, so handlers get the typed row without casting.
Partial Friend NotInheritable Class clsRalbetoDbDeliveryEventItems

    Partial Friend Class clsRalbetoDtDeliveryEventItems
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrDeliveryEventItems)

        Public Event DeliveryEventItemsRowDeleting As DeliveryEventItemsRowChangeEventHandler
        Public Event DeliveryEventItemsRowDeleted As DeliveryEventItemsRowChangeEventHandler

        ''' <summary>
        ''' Adds a row the caller built, normally from NewDeliveryEventItemsRow. Rows.Add fires the
        ''' changing and changed notifications with action Add, and the overrides below re-raise
        ''' them in typed form.
        ''' </summary>
        Public Overloads Sub AddDeliveryEventItemsRow(ByVal row As clsRalbetoDrDeliveryEventItems)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values go into ItemArray by column ordinal, so the array order must match the order
        ''' InitClass adds the columns. For example, (5, 12, "A-7") gives DeliveryEventItemID 5,
        ''' DeliveryEventID 12 and ItemIdentifier "A-7". A Nothing identifier is rejected on add
        ''' because that column disallows nulls.
        ''' </summary>
        Public Overloads Function AddDeliveryEventItemsRow(ByVal DeliveryEventItemID As Integer, ByVal DeliveryEventID As Integer, ByVal ItemIdentifier As String) As clsRalbetoDrDeliveryEventItems
            Dim rowDeliveryEventItemsRow As clsRalbetoDrDeliveryEventItems = CType(Me.NewRow, clsRalbetoDrDeliveryEventItems)
            Dim columnvalues() As Object = New Object() {DeliveryEventItemID, DeliveryEventID, ItemIdentifier}
            rowDeliveryEventItemsRow.ItemArray = columnvalues
            Me.Rows.Add(rowDeliveryEventItemsRow)
            Return rowDeliveryEventItemsRow
        End Function

        ''' <summary>
        ''' Base Clone copies this table's schema into a new typed instance. InitVars then points
        ''' the cached column fields at the clone's own columns, not at this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtDeliveryEventItems = CType(MyBase.Clone, clsRalbetoDtDeliveryEventItems)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Base Clone and copy operations use this to obtain the typed class rather than a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtDeliveryEventItems()
        End Function

        ''' <summary>
        ''' Looks each column up by name, so the columns must already exist. A missing name leaves
        ''' its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcDeliveryEventItemID = MyBase.Columns(FieldNameDeliveryEventItemID)
            Me.m_dcDeliveryEventID = MyBase.Columns(FieldNameDeliveryEventID)
            Me.m_dcItemIdentifier = MyBase.Columns(FieldNameItemIdentifier)
        End Sub

        ''' <summary>
        ''' The order of the Columns.Add calls fixes the ordinals that the ItemArray in
        ''' AddDeliveryEventItemsRow relies on. All three columns reject DBNull, so an incomplete
        ''' row fails when it is added.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcDeliveryEventItemID = New DataColumn(FieldNameDeliveryEventItemID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcDeliveryEventItemID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcDeliveryEventItemID)
            Me.m_dcDeliveryEventID = New DataColumn(FieldNameDeliveryEventID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcDeliveryEventID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcDeliveryEventID)
            Me.m_dcItemIdentifier = New DataColumn(FieldNameItemIdentifier, GetType(String), Nothing, MappingType.Element)
            Me.m_dcItemIdentifier.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcItemIdentifier)
        End Sub

        ''' <summary>
        ''' The returned row is detached, and its fields hold DBNull until they are assigned.
        ''' Reading a typed property before that throws on the cast.
        ''' </summary>
        Public Function NewDeliveryEventItemsRow() As [clsRalbetoDrDeliveryEventItems]
            Return CType(Me.NewRow, clsRalbetoDrDeliveryEventItems)
        End Function

        ''' <summary>
        ''' Every row of this table is a clsRalbetoDrDeliveryEventItems, which the typed casts in the
        ''' add and event methods depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrDeliveryEventItems(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrDeliveryEventItems)
        End Function

        ''' <summary>
        ''' Base handlers run first. The typed event args are only allocated when the typed event
        ''' has a subscriber, which is checked through the event's hidden backing field.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DeliveryEventItemsRowChangedEvent) Is Nothing) Then
                RaiseEvent DeliveryEventItemsRowChanged(Me, New clsRalbetoDtDeliveryEventItemsRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeliveryEventItems), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DeliveryEventItemsRowChangingEvent) Is Nothing) Then
                RaiseEvent DeliveryEventItemsRowChanging(Me, New clsRalbetoDtDeliveryEventItemsRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeliveryEventItems), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row arrives in its deleted state. Reading its typed properties from a handler
        ''' therefore throws, because they use the default row version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DeliveryEventItemsRowDeletedEvent) Is Nothing) Then
                RaiseEvent DeliveryEventItemsRowDeleted(Me, New clsRalbetoDtDeliveryEventItemsRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeliveryEventItems), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DeliveryEventItemsRowDeletingEvent) Is Nothing) Then
                RaiseEvent DeliveryEventItemsRowDeleting(Me, New clsRalbetoDtDeliveryEventItemsRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeliveryEventItems), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row outright instead of marking it deleted, so no pending deletion
        ''' remains for change tracking.
        ''' </summary>
        Public Sub RemoveDeliveryEventItemsRow(ByVal row As clsRalbetoDrDeliveryEventItems)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub DeliveryEventItemsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtDeliveryEventItemsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row whose accessors all go through the cached table's column objects, so the table
    ''' must have its columns bound before any property is used.
    ''' </summary>
    Friend Class clsRalbetoDrDeliveryEventItems
        Inherits System.Data.DataRow

        Private m_dtDeliveryEventItems As clsRalbetoDtDeliveryEventItems

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The typed table is cached once per row. The cast holds only for rows created by
            ' clsRalbetoDtDeliveryEventItems.
            Me.m_dtDeliveryEventItems = CType(Me.Table, clsRalbetoDtDeliveryEventItems)
        End Sub

        ''' <summary>
        ''' The getter casts the raw value, so DBNull in an unfilled row throws InvalidCastException
        ''' rather than returning 0.
        ''' </summary>
        Public Property DeliveryEventItemID() As Integer
            Get
                Return CType(Me(Me.m_dtDeliveryEventItems.DeliveryEventItemIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEventItems.DeliveryEventItemIDColumn) = value
            End Set
        End Property

        Public Property DeliveryEventID() As Integer
            Get
                Return CType(Me(Me.m_dtDeliveryEventItems.DeliveryEventIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEventItems.DeliveryEventIDColumn) = value
            End Set
        End Property

        Public Property ItemIdentifier() As String
            Get
                Return CType(Me(Me.m_dtDeliveryEventItems.ItemIdentifierColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtDeliveryEventItems.ItemIdentifierColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the row and action fixed at construction and exposes them read-only.
    ''' </summary>
    Friend Class clsRalbetoDtDeliveryEventItemsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrDeliveryEventItems
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrDeliveryEventItems, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrDeliveryEventItems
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
