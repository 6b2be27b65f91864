' Defines the typed security-level table, its row class and the event arguments its typed events
' carry. The table builds three non-null columns and creates every row as a
' clsRalbetoDrSecurityLevel through the row builder. Each base row event is turned into a typed
' event that carries that row and its DataRowAction. Each row keeps a reference to its owning
' table and reads and writes its fields through that table's column objects, so a row only works
' when this table created it.
Imports System
Imports System.Data

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevel

    Partial Friend Class clsRalbetoDtSecurityLevel
        Inherits TypedTableBase(Of clsRalbetoDrSecurityLevel)

        ''' <summary>
        ''' Builds the schema: an Integer ID, a String description and a Boolean active flag, each
        ''' with AllowDBNull False. Adding a row while any of these is still DBNull therefore fails.
        ''' The order of the Columns.Add calls fixes the columns' ordinal positions.
        ''' </summary>
        Private Sub InitClass()
            m_dcSecurityLevelID = New DataColumn(FieldNameSecurityLevelID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcSecurityLevelID.AllowDBNull = False
            Columns.Add(m_dcSecurityLevelID)
            m_dcSecurityLevelDescription = New DataColumn(FieldNameSecurityLevelDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcSecurityLevelDescription.AllowDBNull = False
            Columns.Add(m_dcSecurityLevelDescription)
            m_dcSecurityLevelActive = New DataColumn(FieldNameSecurityLevelActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            m_dcSecurityLevelActive.AllowDBNull = False
            Columns.Add(m_dcSecurityLevelActive)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast holds. The returned row stays
        ''' detached until it is added to Rows, and its fields are DBNull until set.
        ''' </summary>
        Public Function NewSecurityLevelRow() As clsRalbetoDrSecurityLevel
            Return CType(NewRow(), clsRalbetoDrSecurityLevel)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            ' Every row of this table is a clsRalbetoDrSecurityLevel, which the casts in the change
            ' and delete handlers rely on.
            Return New clsRalbetoDrSecurityLevel(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row class it holds, matching the type that NewRowFromBuilder
        ''' creates.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(clsRalbetoDrSecurityLevel)
        End Function

        ''' <summary>
        ''' Runs the base event first, then raises the typed event only when a handler is attached,
        ''' so no event-args object is created otherwise.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (SecurityLevelRowChangedEvent) Is Nothing) Then
                RaiseEvent SecurityLevelRowChanged(Me, New clsRalbetoDtSecurityLevelRowChangeEventArgs(CType(e.Row, clsRalbetoDrSecurityLevel), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as OnRowChanged, but raised before the change is applied to the row.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (SecurityLevelRowChangingEvent) Is Nothing) Then
                RaiseEvent SecurityLevelRowChanging(Me, New clsRalbetoDtSecurityLevelRowChangeEventArgs(CType(e.Row, clsRalbetoDrSecurityLevel), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after deletion, when the row is in the Deleted state. Reading its typed
        ''' properties in a handler fails there, because the row no longer has current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (SecurityLevelRowDeletedEvent) Is Nothing) Then
                RaiseEvent SecurityLevelRowDeleted(Me, New clsRalbetoDtSecurityLevelRowChangeEventArgs(CType(e.Row, clsRalbetoDrSecurityLevel), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before deletion, while the row's current values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (SecurityLevelRowDeletingEvent) Is Nothing) Then
                RaiseEvent SecurityLevelRowDeleting(Me, New clsRalbetoDtSecurityLevelRowChangeEventArgs(CType(e.Row, clsRalbetoDrSecurityLevel), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that deletion at once, so unlike Delete it
        ''' leaves no pending deletion for a later update.
        ''' </summary>
        Public Sub RemoveSecurityLevelRow(row As clsRalbetoDrSecurityLevel)
            Rows.Remove(row)
        End Sub

        Public Delegate Sub SecurityLevelRowChangeEventHandler(sender As Object, e As clsRalbetoDtSecurityLevelRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row whose getters cast the stored object to the property type. Reading a field that is
    ''' still DBNull, as on a fresh row from NewSecurityLevelRow, throws InvalidCastException.
    ''' </summary>
    Friend Class clsRalbetoDrSecurityLevel
        Inherits DataRow

        ''' <summary>
        ''' Owning table, set once in the constructor, used to reach the column objects instead of
        ''' looking columns up by name.
        ''' </summary>
        Private m_dtSecurityLevel As clsRalbetoDtSecurityLevel

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The cast requires the builder to come from a clsRalbetoDtSecurityLevel.
            Me.m_dtSecurityLevel = CType(Me.Table, clsRalbetoDtSecurityLevel)
        End Sub

        Public Property SecurityLevelID() As Integer
            Get
                ' Indexing by the DataColumn object reaches the column directly, without a lookup
                ' by name.
                Return CType(Me(Me.m_dtSecurityLevel.SecurityLevelIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtSecurityLevel.SecurityLevelIDColumn) = value
            End Set
        End Property

        Public Property SecurityLevelDescription() As String
            Get
                Return CType(Me(Me.m_dtSecurityLevel.SecurityLevelDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSecurityLevel.SecurityLevelDescriptionColumn) = value
            End Set
        End Property

        Public Property SecurityLevelActive() As Boolean
            Get
                Return CType(Me(Me.m_dtSecurityLevel.SecurityLevelActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtSecurityLevel.SecurityLevelActiveColumn) = value
            End Set
        End Property
  
    End Class

    ''' <summary>
    ''' Holds the affected row and the DataRowAction; the table's On overrides build one for each
    ''' typed event they raise.
    ''' </summary>
    Friend Class clsRalbetoDtSecurityLevelRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrSecurityLevel
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrSecurityLevel, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrSecurityLevel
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
