' Defines a strongly typed table for product areas with four columns, a row class whose properties
' read and write those columns, and an event-argument class that carries a typed row with its
' action. The table creates its columns in InitClass and rebinds its column fields by name in
' InitVars, which Clone relies on. Every new row is the typed row class, which captures its owning
' table once and goes through that table's column fields on each property access. Row change and
' delete notifications from the base table are passed on as typed events after the base handlers
' have run.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsRalbetoDbProductArea
Partial Friend Class clsRalbetoDtProductArea
    Inherits TypedTableBase(Of clsRalbetoDrProductArea)

    ''' <summary>
    ''' These events fire only while at least one handler is attached, because each override checks
    ''' the backing delegate before building the typed arguments.
    ''' </summary>
    Public Event ProductAreaRowChanged As ProductAreaRowChangeEventHandler
    Public Event ProductAreaRowDeleting As ProductAreaRowChangeEventHandler
    Public Event ProductAreaRowDeleted As ProductAreaRowChangeEventHandler

    ''' <summary>
    ''' The row must come from this table's NewRow or NewProductAreaRow, because the base row
    ''' collection rejects a row created by another table.
    ''' </summary>
    Public Overloads Sub AddProductAreaRow(ByVal row As clsRalbetoDrProductArea)
        Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Values go into ItemArray by position, so the argument order must match the column order set
    ''' up in InitClass. For example, AddProductAreaRow(3, "Mixing", True, 10) gives ID 3,
    ''' Description "Mixing", Active True and SortOrder 10.
    ''' </summary>
    Public Overloads Function AddProductAreaRow(ByVal ProductAreaID As Integer, ByVal ProductAreaDescription As String, ByVal ProductAreaActive As Boolean, ByVal ProductAreaSortOrder As Integer) As clsRalbetoDrProductArea
        Dim rowProductAreaRow As clsRalbetoDrProductArea = CType(NewRow, clsRalbetoDrProductArea)
        Dim columnValuesArray() As Object = New Object() {ProductAreaID, ProductAreaDescription, ProductAreaActive, ProductAreaSortOrder}
        rowProductAreaRow.ItemArray = columnValuesArray
        Me.Rows.Add(rowProductAreaRow)
        Return rowProductAreaRow
    End Function

    ''' <summary>
    ''' The base Clone builds the copy through CreateInstance and copies the columns. InitVars then
    ''' points the copy's column fields at its own columns, so the row properties of cloned rows
    ''' read the clone's columns.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
        Dim cln As clsRalbetoDtProductArea = CType(MyBase.Clone, clsRalbetoDtProductArea)
        cln.InitVars()
        Return cln
    End Function

    Protected Overrides Function CreateInstance() As DataTable
        Return New clsRalbetoDtProductArea()
    End Function

    ''' <summary>
    ''' Columns are looked up by name, so the rows' typed properties work only if a table rebuilt
    ''' from a schema kept these column names.
    ''' </summary>
    Friend Sub InitVars()
        Me.m_dcProductAreaID = MyBase.Columns(FieldNameProductAreaID) 'ProductAreaID 
        Me.m_dcProductAreaDescription = MyBase.Columns(FieldNameProductAreaDescription) 'ProductAreaDescription 
        Me.m_dcProductAreaActive = MyBase.Columns(FieldNameProductAreaActive) 'ProductAreaActive 
        Me.m_dcProductAreaSortOrder = MyBase.Columns(FieldNameProductAreaSortOrder) 'ProductAreaSortOrder 
    End Sub

    ''' <summary>
    ''' The order of the Add calls sets each column's position in ItemArray, which AddProductAreaRow
    ''' depends on.
    ''' </summary>
    Private Sub InitClass()
        'ProductAreaID 
        Me.m_dcProductAreaID = New DataColumn(FieldNameProductAreaID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
        Me.m_dcProductAreaID.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcProductAreaID)
        'ProductAreaDescription 
        Me.m_dcProductAreaDescription = New DataColumn(FieldNameProductAreaDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcProductAreaDescription.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcProductAreaDescription)
        'ProductAreaActive 
        Me.m_dcProductAreaActive = New DataColumn(FieldNameProductAreaActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcProductAreaActive.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcProductAreaActive)
        'ProductAreaSortOrder 
        Me.m_dcProductAreaSortOrder = New DataColumn(FieldNameProductAreaSortOrder, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
        ' SortOrder is the only column that accepts DBNull, which is why the row class has the
        ' IsProductAreaSortOrderNull and SetProductAreaSortOrderNull helpers.
        Me.m_dcProductAreaSortOrder.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcProductAreaSortOrder)
    End Sub

    Public Function NewProductAreaRow() As clsRalbetoDrProductArea
        Return CType(NewRow(), clsRalbetoDrProductArea)
    End Function

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' Every row made by NewRow is a clsRalbetoDrProductArea, and the casts in AddProductAreaRow
        ' and NewProductAreaRow depend on this.
        Return New clsRalbetoDrProductArea(builder)
    End Function

    ''' <summary>
    ''' Reports the same row class that NewRowFromBuilder creates, so the base table types its row
    ''' arrays to match.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
        Return GetType(clsRalbetoDrProductArea)
    End Function

    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
        ' The base handlers run first, and the typed event follows with the row cast to the typed
        ' class.
        MyBase.OnRowChanged(e)
        If (Not (ProductAreaRowChangedEvent) Is Nothing) Then
            RaiseEvent ProductAreaRowChanged(Me, New clsRalbetoDtProductAreaRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductArea), e.Action))
        End If
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
        MyBase.OnRowChanging(e)
        If (Not (ProductAreaRowChangingEvent) Is Nothing) Then
            RaiseEvent ProductAreaRowChanging(Me, New clsRalbetoDtProductAreaRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductArea), e.Action))
        End If
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
        ' The row is already in the Deleted state at this point, so a handler that reads its
        ' current values through the typed properties gets an exception.
        MyBase.OnRowDeleted(e)
        If (Not (ProductAreaRowDeletedEvent) Is Nothing) Then
            RaiseEvent ProductAreaRowDeleted(Me, New clsRalbetoDtProductAreaRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductArea), e.Action))
        End If
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
        MyBase.OnRowDeleting(e)
        If (Not (ProductAreaRowDeletingEvent) Is Nothing) Then
            RaiseEvent ProductAreaRowDeleting(Me, New clsRalbetoDtProductAreaRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductArea), e.Action))
        End If
    End Sub

    Public Sub RemoveProductAreaRow(ByVal row As clsRalbetoDrProductArea)
        ' Remove deletes the row and commits that change at once, so the row leaves the collection
        ' without waiting for AcceptChanges.
        Me.Rows.Remove(row)
    End Sub

    Public Delegate Sub ProductAreaRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtProductAreaRowChangeEventArgs)

End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
Friend Class clsRalbetoDrProductArea
    Inherits DataRow

    Private m_dtProductArea As clsRalbetoDtProductArea

    Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
        ' A row made by a DataRowBuilder already knows its table, so the table is captured here
        ' even before the row is added. Every property then uses this field to find its column.
        Me.m_dtProductArea = CType(Me.Table, clsRalbetoDtProductArea)
    End Sub

    Public Property ProductAreaID() As Integer
        Get
            ' The stored object is cast to the property type. The three non-nullable columns only
            ' hold DBNull before a value is first assigned.
            Return CType(MyBase.Item(Me.m_dtProductArea.ProductAreaIDColumn), Integer)
        End Get
        Set(ByVal value As Integer)
            Me(Me.m_dtProductArea.ProductAreaIDColumn) = value
        End Set
    End Property

    Public Property ProductAreaDescription() As String
        Get
            Return CType(MyBase.Item(Me.m_dtProductArea.ProductAreaDescriptionColumn), String)
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtProductArea.ProductAreaDescriptionColumn) = value
        End Set
    End Property

    Public Property ProductAreaActive() As Boolean
        Get
            Return CType(MyBase.Item(Me.m_dtProductArea.ProductAreaActiveColumn), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me(Me.m_dtProductArea.ProductAreaActiveColumn) = value
        End Set
    End Property

    Public Property ProductAreaSortOrder() As Integer
        Get
            ' Casting DBNull to Integer throws InvalidCastException, which is rethrown here as
            ' StrongTypingException. Callers should check IsProductAreaSortOrderNull before
            ' reading this property.
            Try
                Return CType(MyBase.Item(Me.m_dtProductArea.ProductAreaSortOrderColumn), Integer)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'ProductAreaSortOrder' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Integer)
            Me(Me.m_dtProductArea.ProductAreaSortOrderColumn) = value
        End Set
    End Property

    Public Function IsProductAreaSortOrderNull() As Boolean
        Return Me.IsNull(Me.m_dtProductArea.ProductAreaSortOrderColumn)
    End Function

    Public Sub SetProductAreaSortOrderNull()
        ' Storing DBNull is the only way to clear this column, because the Integer setter cannot
        ' express null.
        Me(Me.m_dtProductArea.ProductAreaSortOrderColumn) = System.Convert.DBNull
    End Sub

End Class

'''<summary>
'''Row event argument class
'''</summary>
Friend Class clsRalbetoDtProductAreaRowChangeEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Both values are set once by the constructor and exposed only through read-only properties.
    ''' </summary>
    Private eventRow As clsRalbetoDrProductArea
    Private eventAction As DataRowAction

    Public Sub New(ByVal row As clsRalbetoDrProductArea, ByVal action As DataRowAction)
        MyBase.New()
        Me.eventRow = row
        Me.eventAction = action
    End Sub

    Public ReadOnly Property Row() As clsRalbetoDrProductArea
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
