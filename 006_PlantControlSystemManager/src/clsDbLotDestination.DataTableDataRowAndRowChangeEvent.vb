' Holds lot-to-kill-destination pairs as a typed DataTable with two Int64 columns, neither of
' which accepts DBNull, plus a typed row and an event-args class that belong to it. Rows are
' created through NewRow, which the table routes through NewRowFromBuilder, so each row is a
' clsDrLotDestination. Each row caches its owning table so its properties can read the table's
' cached column objects. The table's row change and delete notifications are raised again as typed
' events that carry the typed row and the DataRowAction.
Partial Friend NotInheritable Class clsDbLotDestination

    Partial Friend Class clsDtLotDestination
        Inherits TypedTableBase(Of clsDrLotDestination)

        Public Overloads Sub AddLotDestinationRow(ByVal row As clsDrLotDestination)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds the row through NewRow and fills it through ItemArray, which assigns by column
        ''' position. The array order must match the order in which columns were added:
        ''' AddLotDestinationRow(5, 12) gives fldLotID 5 and DestfldKillDestinationID 12. Both
        ''' values are set before Rows.Add, so the non-null column rules are met when the row joins
        ''' the table.
        ''' </summary>
        Public Overloads Function AddLotDestinationRow(ByVal fldLotID As Long, ByVal DestfldKillDestinationID As Long) As clsDrLotDestination
            Dim rowclsDrLotDestination As clsDrLotDestination = CType(Me.NewRow, clsDrLotDestination)
            Dim columnValuesArray() As Object = New Object() {fldLotID, DestfldKillDestinationID}
            rowclsDrLotDestination.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrLotDestination)
            Return rowclsDrLotDestination
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance from CreateInstance. InitVars then
        ''' points the clone's cached column fields at the clone's own columns, so its accessors do
        ''' not read this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtLotDestination = CType(MyBase.Clone, clsDtLotDestination)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' DataTable.Clone and Copy call this to create the derived type, which is why the CType on
        ''' MyBase.Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtLotDestination
        End Function

        ''' <summary>
        ''' Looks the columns up by name, so it only works once Columns is filled. If a name is not
        ''' in the collection, the DataColumnCollection indexer returns Nothing and the field is
        ''' left Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldLotID = Me.Columns(FieldNamefldLotID)
            Me.m_dcDestfldKillDestinationID = Me.Columns(FieldNameDestfldKillDestinationID)
        End Sub

        ''' <summary>
        ''' Column order here sets the ItemArray order used by AddLotDestinationRow. Because
        ''' AllowDBNull is False, a row cannot be added while either value is DBNull.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldLotID = New DataColumn(FieldNamefldLotID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldLotID)
            Me.m_dcDestfldKillDestinationID = New DataColumn(FieldNameDestfldKillDestinationID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcDestfldKillDestinationID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcDestfldKillDestinationID)
        End Sub

        Public Function NewLotDestinationRow() As clsDrLotDestination
            Return CType(Me.NewRow, clsDrLotDestination)
        End Function

        ''' <summary>
        ''' NewRow reaches this builder hook, which is why the casts of Me.NewRow to
        ''' clsDrLotDestination succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrLotDestination(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrLotDestination)
        End Function

        ''' <summary>
        ''' The base handlers run first, so plain RowChanged subscribers see the change before the
        ''' typed event. The typed event is raised only when it has a handler, and it passes the row
        ''' cast to its typed form.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.LotDestinationRowChangedEvent) Is Nothing) Then
                RaiseEvent LotDestinationRowChanged(Me, New clsDtLotDestinationRowChangeEventArgs(CType(e.Row, clsDrLotDestination), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.LotDestinationRowChangingEvent) Is Nothing) Then
                RaiseEvent LotDestinationRowChanging(Me, New clsDtLotDestinationRowChangeEventArgs(CType(e.Row, clsDrLotDestination), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' On RowDeleted the row is already marked Deleted, so a handler that reads its current
        ''' values through the typed properties would fail.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.LotDestinationRowDeletedEvent) Is Nothing) Then
                RaiseEvent LotDestinationRowDeleted(Me, New clsDtLotDestinationRowChangeEventArgs(CType(e.Row, clsDrLotDestination), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.LotDestinationRowDeletingEvent) Is Nothing) Then
                RaiseEvent LotDestinationRowDeleting(Me, New clsDtLotDestinationRowChangeEventArgs(CType(e.Row, clsDrLotDestination), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection instead of marking it Deleted. No
        ''' pending deletion is left for a later update.
        ''' </summary>
        Public Sub RemoveLotDestinationRow(ByVal row As clsDrLotDestination)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub LotDestinationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtLotDestinationRowChangeEventArgs)

    End Class

    Friend Class clsDrLotDestination
        Inherits DataRow

        Private m_dtLotDestination As clsDtLotDestination

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table, so Me.Table is set and can be
            ' cached as the typed table for the property accessors.
            Me.m_dtLotDestination = CType(Me.Table, clsDtLotDestination)
        End Sub


        Public Property fldLotID() As Long
            Get
                ' Uses the cached DataColumn instead of a name lookup. CType unboxes the stored
                ' Int64.
                Return CType(Me(Me.m_dtLotDestination.fldLotIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtLotDestination.fldLotIDColumn) = value
            End Set
        End Property

        Public Property DestfldKillDestinationID() As Long
            Get
                Return CType(Me(Me.m_dtLotDestination.DestfldKillDestinationIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtLotDestination.DestfldKillDestinationIDColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction that the table's typed events pass to their
    ''' handlers.
    ''' </summary>
    Friend Class clsDtLotDestinationRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrLotDestination
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrLotDestination, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrLotDestination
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
