' Typed ADO.NET classes for a delivery table with five required columns: integer delivery, vehicle
' and employee IDs, a date and an inactive flag. The table type builds its columns and creates its
' own row type through NewRowFromBuilder. It also forwards the base row events as typed events
' that carry a clsRalbetoDrDelivery. The row type reads and writes its values through column
' fields held by its table, so those fields must point at that table's own columns. InitClass sets
' them when it creates the columns, and InitVars finds them again by name after a clone.
Partial Friend NotInheritable Class clsRalbetoDbDelivery
    Partial Friend Class clsRalbetoDtDelivery
        Inherits TypedTableBase(Of clsRalbetoDrDelivery)

        Public Event DeliveryRowChanged As DeliveryRowChangeEventHandler
        Public Event DeliveryRowDeleted As DeliveryRowChangeEventHandler
        Public Event DeliveryRowDeleting As DeliveryRowChangeEventHandler

        ''' <summary>
        ''' The row must have come from this table's NewDeliveryRow, and Rows.Add rejects it while
        ''' any of the five non-null columns still holds DBNull.
        ''' </summary>
        Public Overloads Sub AddDeliveryRow(ByVal row As clsRalbetoDrDelivery)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddDeliveryRow(ByVal DeliveryID As Integer, _
            ByVal VehicleID As Integer, _
            ByVal EmployeeID As Integer, _
            ByVal DeliveryDate As Date, _
            ByVal DeliveryInactive As Boolean) As clsRalbetoDrDelivery
            ' The values go in the column order InitClass creates, so AddDeliveryRow(7, 3, 12, d,
            ' False) puts 7 in DeliveryID, 3 in VehicleID, 12 in EmployeeID, d in DeliveryDate and
            ' False in DeliveryInactive.
            Dim rowclsRalbetoDrDelivery As clsRalbetoDrDelivery = CType(Me.NewRow, clsRalbetoDrDelivery)
            Dim columnValuesArray() As Object = New Object() {DeliveryID, VehicleID, EmployeeID, DeliveryDate, DeliveryInactive}
            rowclsRalbetoDrDelivery.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsRalbetoDrDelivery)
            Return rowclsRalbetoDrDelivery
        End Function

        Public Overrides Function Clone() As DataTable
            ' Base Clone copies the schema into a new instance from CreateInstance. InitVars then
            ' binds the column fields by name to the copy's own columns, so the copy's typed row
            ' accessors read the copy's data.
            Dim cln As clsRalbetoDtDelivery = CType(MyBase.Clone, clsRalbetoDtDelivery)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' Lets base operations such as Clone produce this typed table rather than a plain
            ' DataTable.
            Return New clsRalbetoDtDelivery()
        End Function

        Friend Sub InitVars()
            ' Each column is found by the same name InitClass gave it, and a name that is not
            ' found leaves its field Nothing.
            Me.m_dcDeliveryID = MyBase.Columns(FieldNameDeliveryID)
            Me.m_dcVehicleID = MyBase.Columns(FieldNameVehicleID)
            Me.m_dcEmployeeID = MyBase.Columns(FieldNameEmployeeID)
            Me.m_dcDeliveryDate = MyBase.Columns(FieldNameDeliveryDate)
            Me.m_dcDeliveryInactive = MyBase.Columns(FieldNameDeliveryInactive)
        End Sub

        Private Sub InitClass()
            ' All five columns get AllowDBNull False, so a row with DBNull in any of them cannot
            ' be added. MappingType.Element writes each column as an XML element.
            Me.m_dcDeliveryID = New DataColumn(FieldNameDeliveryID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcDeliveryID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcDeliveryID)
            Me.m_dcVehicleID = New DataColumn(FieldNameVehicleID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcVehicleID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcVehicleID)
            Me.m_dcEmployeeID = New DataColumn(FieldNameEmployeeID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcEmployeeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcEmployeeID)
            Me.m_dcDeliveryDate = New DataColumn(FieldNameDeliveryDate, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcDeliveryDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcDeliveryDate)
            Me.m_dcDeliveryInactive = New DataColumn(FieldNameDeliveryInactive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcDeliveryInactive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcDeliveryInactive)
        End Sub

        Public Function NewDeliveryRow() As clsRalbetoDrDelivery
            ' The new row is detached and holds DBNull in every column until it is set. Reading a
            ' typed property before setting it fails the cast, and all five values must be set
            ' before the row is added.
            Return CType(Me.NewRow, clsRalbetoDrDelivery)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' NewRow goes through this builder, which is why the casts to clsRalbetoDrDelivery in
            ' NewDeliveryRow and AddDeliveryRow hold.
            Return New clsRalbetoDrDelivery(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(clsRalbetoDrDelivery)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base handler runs first, so plain RowChanged subscribers see the change before
            ' the typed event. The typed args are built only when a handler is attached, and the
            ' cast holds because every row is created by NewRowFromBuilder.
            MyBase.OnRowChanged(e)
            If (Not (Me.DeliveryRowChangedEvent) Is Nothing) Then
                RaiseEvent DeliveryRowChanged(Me, New clsRalbetoDtDeliveryRowChangeEventArgs(CType(e.Row, clsRalbetoDrDelivery), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DeliveryRowChangingEvent) Is Nothing) Then
                RaiseEvent DeliveryRowChanging(Me, New clsRalbetoDtDeliveryRowChangeEventArgs(CType(e.Row, clsRalbetoDrDelivery), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' Deleted fires after the row is marked deleted, so a handler that reads current
            ' values through the typed properties of e.Row fails.
            MyBase.OnRowDeleted(e)
            If (Not (Me.DeliveryRowDeletedEvent) Is Nothing) Then
                RaiseEvent DeliveryRowDeleted(Me, New clsRalbetoDtDeliveryRowChangeEventArgs(CType(e.Row, clsRalbetoDrDelivery), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Deleting fires before the row is marked deleted, so its values can still be read
            ' here.
            MyBase.OnRowDeleting(e)
            If (Not (Me.DeliveryRowDeletingEvent) Is Nothing) Then
                RaiseEvent DeliveryRowDeleting(Me, New clsRalbetoDtDeliveryRowChangeEventArgs(CType(e.Row, clsRalbetoDrDelivery), e.Action))
            End If
        End Sub

        Public Sub RemoveDeliveryRow(ByVal row As clsRalbetoDrDelivery)
            ' Rows.Remove takes the row out of the collection instead of only marking it Deleted,
            ' so it no longer shows up as a pending deletion.
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature shared by the typed row events of this table.
        ''' </summary>
        Public Delegate Sub DeliveryRowChangeEventHandler( _
            ByVal sender As Object, _
            ByVal e As clsRalbetoDtDeliveryRowChangeEventArgs)

    End Class

    Friend Class clsRalbetoDrDelivery
        Inherits DataRow

        Private m_dtDelivery As clsRalbetoDtDelivery

        ''' <summary>
        ''' The builder attaches the row to its table, so that table is cached as the typed table.
        ''' The property accessors use its column fields and fail if any of them is Nothing.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtDelivery = CType(Me.Table, clsRalbetoDtDelivery)
        End Sub

        Public Property DeliveryID() As Integer
            Get
                ' CType throws on DBNull, which a fresh NewDeliveryRow row holds until this value
                ' is set.
                Return CType(Me(Me.m_dtDelivery.DeliveryIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDelivery.DeliveryIDColumn) = value
            End Set
        End Property

        Public Property VehicleID() As Integer
            Get
                Return CType(Me(Me.m_dtDelivery.VehicleIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDelivery.VehicleIDColumn) = value
            End Set
        End Property

        Public Property EmployeeID() As Integer
            Get
                Return CType(Me(Me.m_dtDelivery.EmployeeIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDelivery.EmployeeIDColumn) = value
            End Set
        End Property

        Public Property DeliveryDate() As Date
            Get
                Return CType(Me(Me.m_dtDelivery.DeliveryDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtDelivery.DeliveryDateColumn) = value
            End Set
        End Property

        Public Property DeliveryInactive() As Boolean
            Get
                Return CType(Me(Me.m_dtDelivery.DeliveryInactiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtDelivery.DeliveryInactiveColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the affected row and its DataRowAction, such as Add, Change or Delete, for the typed
    ''' events. Both are fixed when the object is constructed.
    ''' </summary>
    Friend Class clsRalbetoDtDeliveryRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrDelivery
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrDelivery, _
                       ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrDelivery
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
