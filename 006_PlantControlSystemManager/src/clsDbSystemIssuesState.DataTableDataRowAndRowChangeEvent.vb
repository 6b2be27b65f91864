' Defines a typed table of issue states with three required columns (a Long identifier, a String
' description and a Boolean active flag), along with its typed row and the event arguments it
' passes to listeners. InitClass builds the columns and caches them in fields, and InitVars finds
' them again by name after a clone. The typed row reads and writes its values through those cached
' columns. Every row comes from NewRow, which the base table sends through NewRowFromBuilder, so
' each row is typed. Each base row notification runs first and is then raised again as a typed
' event.
Partial Friend NotInheritable Class clsDbSystemIssuesState
    Partial Friend Class clsDtSystemIssuesState
        Inherits TypedTableBase(Of clsDbSystemIssuesState.clsDrSystemIssuesState)

        Public Event SystemIssuesStateRowChanged As SystemIssuesStateRowChangeEventHandler

        Public Event SystemIssuesStateRowDeleting As SystemIssuesStateRowChangeEventHandler

        Public Event SystemIssuesStateRowDeleted As SystemIssuesStateRowChangeEventHandler

        ''' <summary>
        ''' Attaches a row made by NewSystemIssuesStateRow. Rows.Add throws if the row already
        ''' belongs to a table or breaks a constraint.
        ''' </summary>
        Public Sub AddSystemIssuesStateRow(ByVal row As clsDrSystemIssuesState)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' ItemArray assigns the values by position, so the array order must match the column order
        ''' in InitClass. For example, the call (3, "x", False) sets ID 3, description "x" and
        ''' active False.
        ''' </summary>
        Public Function AddSystemIssuesStateRow(ByVal fldSystemIssuesStateID As Long, ByVal fldSystemIssuesStateDescription As String, ByVal fldSystemIssuesStateActive As Boolean) As clsDrSystemIssuesState
            Dim rowSystemIssuesStateRow As clsDrSystemIssuesState = CType(NewRow, clsDrSystemIssuesState)
            Dim columnValuesArray() As Object = New Object() {fldSystemIssuesStateID, fldSystemIssuesStateDescription, fldSystemIssuesStateActive}

            rowSystemIssuesStateRow.ItemArray = columnValuesArray
            Rows.Add(rowSystemIssuesStateRow)
            Return rowSystemIssuesStateRow
        End Function

        ''' <summary>
        ''' The base clone copies the schema into an instance from CreateInstance. InitVars then
        ''' points the clone's cached column fields at the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDbSystemIssuesState.clsDtSystemIssuesState = CType(MyBase.Clone, clsDbSystemIssuesState.clsDtSystemIssuesState)

            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Keeps base copies such as Clone in this typed class, so the cast in Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDbSystemIssuesState.clsDtSystemIssuesState
        End Function

        ''' <summary>
        ''' Finds the columns by name; the field is Nothing when no column has that name.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldSystemIssuesStateID = MyBase.Columns(FieldNamefldSystemIssuesStateID)
            m_dcfldSystemIssuesStateDescription = MyBase.Columns(FieldNamefldSystemIssuesStateDescription)
            m_dcfldSystemIssuesStateActive = MyBase.Columns(FieldNamefldSystemIssuesStateActive)
        End Sub

        ''' <summary>
        ''' Columns are added in the order that AddSystemIssuesStateRow relies on, and none of them
        ''' accepts DBNull.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldSystemIssuesStateID = New DataColumn(FieldNamefldSystemIssuesStateID, GetType(Long), Nothing, System.Data.MappingType.Element)
            m_dcfldSystemIssuesStateID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldSystemIssuesStateID)
            m_dcfldSystemIssuesStateDescription = New DataColumn(FieldNamefldSystemIssuesStateDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldSystemIssuesStateDescription.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldSystemIssuesStateDescription)
            m_dcfldSystemIssuesStateActive = New DataColumn(FieldNamefldSystemIssuesStateActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldSystemIssuesStateActive.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldSystemIssuesStateActive)
        End Sub

        ''' <summary>
        ''' The row is detached and joins the table only when it is passed to
        ''' AddSystemIssuesStateRow.
        ''' </summary>
        Public Function NewSystemIssuesStateRow() As clsDrSystemIssuesState
            Return CType(NewRow, clsDrSystemIssuesState)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDbSystemIssuesState.clsDrSystemIssuesState(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDbSystemIssuesState.clsDrSystemIssuesState)
        End Function

        ''' <summary>
        ''' The typed event is raised only when a handler is attached, so no argument object is
        ''' built otherwise. The other three overrides follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (Me.SystemIssuesStateRowChangedEvent Is Nothing) Then
                RaiseEvent SystemIssuesStateRowChanged(Me, New clsDtSystemIssuesStateRowChangeEventArgs(CType(e.Row, clsDbSystemIssuesState.clsDrSystemIssuesState), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (Me.SystemIssuesStateRowChangingEvent Is Nothing) Then
                RaiseEvent SystemIssuesStateRowChanging(Me, New clsDtSystemIssuesStateRowChangeEventArgs(CType(e.Row, clsDbSystemIssuesState.clsDrSystemIssuesState), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (Me.SystemIssuesStateRowDeletedEvent Is Nothing) Then
                RaiseEvent SystemIssuesStateRowDeleted(Me, New clsDtSystemIssuesStateRowChangeEventArgs(CType(e.Row, clsDbSystemIssuesState.clsDrSystemIssuesState), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (Me.SystemIssuesStateRowDeletingEvent Is Nothing) Then
                RaiseEvent SystemIssuesStateRowDeleting(Me, New clsDtSystemIssuesStateRowChangeEventArgs(CType(e.Row, clsDbSystemIssuesState.clsDrSystemIssuesState), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the change in one step, so no pending deletion
        ''' is left behind.
        ''' </summary>
        Public Sub RemoveSystemIssuesStateRow(ByVal row As clsDrSystemIssuesState)
            Rows.Remove(row)
        End Sub

        Public Delegate Sub SystemIssuesStateRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSystemIssuesState.clsDtSystemIssuesStateRowChangeEventArgs)

    End Class

    Friend Class clsDrSystemIssuesState
        Inherits DataRow

        Private m_dtSystemIssuesState As clsDtSystemIssuesState

        ''' <summary>
        ''' The builder already ties the row to its table, so the typed table is cached once for the
        ''' property accessors.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSystemIssuesState = CType(Me.Table, clsDtSystemIssuesState)
        End Sub

        ''' <summary>
        ''' The getter casts the stored value. On a new row whose ID has not been set, the value is
        ''' DBNull and the cast throws.
        ''' </summary>
        Public Property fldSystemIssuesStateID() As Long
            Get
                Return CType(Me(Me.m_dtSystemIssuesState.fldSystemIssuesStateIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtSystemIssuesState.fldSystemIssuesStateIDColumn) = Value
            End Set
        End Property

        Public Property fldSystemIssuesStateDescription() As String
            Get
                Return CType(Me(Me.m_dtSystemIssuesState.fldSystemIssuesStateDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtSystemIssuesState.fldSystemIssuesStateDescriptionColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting a value on an attached row raises the table's changing and changed events with
        ''' action Change.
        ''' </summary>
        Public Property fldSystemIssuesStateActive() As Boolean
            Get
                Return CType(Me(Me.m_dtSystemIssuesState.fldSystemIssuesStateActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtSystemIssuesState.fldSystemIssuesStateActiveColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the base action to the typed row events.
    ''' </summary>
    Friend Class clsDtSystemIssuesStateRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrSystemIssuesState

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrSystemIssuesState, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrSystemIssuesState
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
