' Defines the typed table, row and event-argument classes for fresh stock type records on top of
' ADO.NET. The table makes every new row a clsDrFreshStockType through NewRowFromBuilder. Its
' row-event overrides pass each base notification on as a typed event carrying that row and its
' action. Each row caches its owning table once, so the three properties reach the column objects
' by reference instead of by name.
Partial Friend NotInheritable Class clsDbFreshStockType
#Region "Data Table clsDtFreshStockType"
    Partial Friend Class clsDtFreshStockType
        Inherits TypedTableBase(Of clsDrFreshStockType)


#Region " SchemaChange "

#End Region  'SchemaChange

#Region " Property "

#End Region  'Properties

#Region " Property "
#End Region

#Region " Event "

#End Region

        ''' <summary>
        ''' Called by the base table whenever it creates a row, so every row in this table is a
        ''' clsDrFreshStockType; the CType casts in the event overrides below rely on this.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrFreshStockType(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row class it holds, so base code that builds typed row arrays
        ''' uses this class.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(clsDrFreshStockType)
        End Function

        ''' <summary>
        ''' Base handlers run first. The typed event is raised only when at least one handler is
        ''' attached to FreshStockTypeRowChanged, so no argument object is built when nobody
        ''' listens.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not Me.FreshStockTypeRowChangedEvent Is Nothing Then
                RaiseEvent FreshStockTypeRowChanged(Me, New clsDtFreshStockTypeRowChangeEventArgs(CType(e.Row, clsDrFreshStockType), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for a change that is about to happen; an exception thrown by a handler here
        ''' reaches the code that changed the row.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not Me.FreshStockTypeRowChangingEvent Is Nothing Then
                RaiseEvent FreshStockTypeRowChanging(Me, New clsDtFreshStockTypeRowChangeEventArgs(CType(e.Row, clsDrFreshStockType), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after deletion, when the row is in the Deleted state, so reading its current
        ''' values through the typed properties throws.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not Me.FreshStockTypeRowDeletedEvent Is Nothing Then
                RaiseEvent FreshStockTypeRowDeleted(Me, New clsDtFreshStockTypeRowChangeEventArgs(CType(e.Row, clsDrFreshStockType), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the deletion takes effect, while the row's values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not Me.FreshStockTypeRowDeletingEvent Is Nothing Then
                RaiseEvent FreshStockTypeRowDeleting(Me, New clsDtFreshStockTypeRowChangeEventArgs(CType(e.Row, clsDrFreshStockType), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row outright instead of marking it Deleted, so no deletion is
        ''' left for a data adapter to send.
        ''' </summary>
        Public Sub RemoveFreshStockTypeRow(ByVal row As clsDrFreshStockType)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub FreshStockTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtFreshStockTypeRowChangeEventArgs)

    End Class
#End Region  'clsDTFreshStockType

#Region "Data Row clsDrFreshStockType"
    Partial Friend Class clsDrFreshStockType
        Inherits DataRow

        ''' <summary>
        ''' Owning table, cast once at construction; the property accessors read its column objects.
        ''' </summary>
        Private m_dtFreshStockType As clsDtFreshStockType

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already tied the row to its table by this point, so Me.Table is the
            ' typed table that created it.
            m_dtFreshStockType = CType((Me.Table), clsDtFreshStockType)
        End Sub

#Region "Property"

        ''' <summary>
        ''' The getter converts with CType, so a DBNull in this column makes it throw. Setting a
        ''' value on a row already in the table raises the change events above.
        ''' </summary>
        Public Property fldFreshStockTypeID() As Long
            Get
                Return CType(Me(m_dtFreshStockType.fldFreshStockTypeIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(m_dtFreshStockType.fldFreshStockTypeIDColumn) = Value
            End Set
        End Property
        Public Property fldFreshStockTypeDescription() As String
            Get
                Return CType(Me(m_dtFreshStockType.fldFreshStockTypeDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtFreshStockType.fldFreshStockTypeDescriptionColumn) = Value
            End Set
        End Property
        Public Property fldFreshStockTypeActive() As Boolean
            Get
                Return CType(Me(m_dtFreshStockType.fldFreshStockTypeActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtFreshStockType.fldFreshStockTypeActiveColumn) = Value
            End Set
        End Property

#End Region  'Property


    End Class

#End Region ' End Class clsDrFreshStockType

#Region "Data Table Row Change Event"
    ''' <summary>
    ''' Holds the row and action captured when a typed event is raised; both are read-only
    ''' afterwards.
    ''' </summary>
    Friend Class clsDtFreshStockTypeRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrFreshStockType
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrFreshStockType, ByVal action As DataRowAction)

            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action

        End Sub

        Public ReadOnly Property Row() As clsDrFreshStockType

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
#End Region  ' DataTable Row Change

End Class
