' Holds change records, each made of an integer delta id, a table name, an integer key and an
' integer operation code, together with their typed row and the event-args type used to report row
' changes. The table builds four required columns in a fixed order. It creates typed rows through
' NewRowFromBuilder so that NewRow results can be cast, and it forwards the base DataTable row
' events as typed events. Each row caches its owning table when it is built and reads and writes
' values through that table's column objects.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsRalbetoDbDeltaUpdates

    Partial Friend Class clsRalbetoDtDeltaUpdates
        Inherits TypedTableBase(Of clsRalbetoDrDeltaUpdates)

        ''' <summary>
        ''' Each of these is raised from the matching On* override after the base DataTable handlers
        ''' have run, and only when at least one handler is attached.
        ''' </summary>
        Public Event DeltaUpdatesRowChanged As DeltaUpdatesRowChangeEventHandler
        Public Event DeltaUpdatesRowDeleting As DeltaUpdatesRowChangeEventHandler
        Public Event DeltaUpdatesRowDeleted As DeltaUpdatesRowChangeEventHandler

        Public Delegate Sub DeltaUpdatesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtDeltaUpdatesRowChangeEventArgs)

        ''' <summary>
        ''' Takes a row built by this table, for example through NewDeltaUpdatesRow. Rows.Add throws
        ''' if the row already belongs to this or another table.
        ''' </summary>
        Public Sub AddDeltaUpdatesRow(ByVal row As clsRalbetoDrDeltaUpdates)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and appends a row in one step. Values are placed by position, so their
        ''' order must match the column order set by InitClass. For example, AddDeltaUpdatesRow(5,
        ''' "T1", 42, 1) gives DeltaID 5, UpdatedTable "T1", PrimaryKey 42 and Operation 1.
        ''' </summary>
        Public Function AddDeltaUpdatesRow( _
                    ByVal DeltaID As Integer, _
                    ByVal UpdatedTable As String, _
                    ByVal PrimaryKey As Integer, _
                    ByVal Operation As Integer) _
                As clsRalbetoDrDeltaUpdates
            Dim rowDeltaUpdatesRow As clsRalbetoDrDeltaUpdates = CType(NewRow, clsRalbetoDrDeltaUpdates)
            Dim columnValuesArray As Object() = New Object() {DeltaID, UpdatedTable, _
                    PrimaryKey, Operation}

            ' The row is still detached here, so it is complete before it enters the table.
            rowDeltaUpdatesRow.ItemArray = columnValuesArray
            Rows.Add(rowDeltaUpdatesRow)
            Return rowDeltaUpdatesRow
        End Function

        Public Overrides Function Clone() As DataTable
            ' MyBase.Clone creates the copy through CreateInstance, which is what makes this cast
            ' succeed.
            Dim cln As clsRalbetoDtDeltaUpdates = CType(MyBase.Clone, clsRalbetoDtDeltaUpdates)

            ' Rebinds the copy's cached column fields to its own Columns collection.
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtDeltaUpdates
        End Function

        ''' <summary>
        ''' Looks up each column by name. A name not present in Columns leaves that field Nothing,
        ''' so this must run again whenever the column collection is rebuilt.
        ''' </summary>
        Friend Sub InitVars()
            m_dcDeltaID = Columns(FieldNameDeltaID)
            m_dcUpdatedTable = Columns(FieldNameUpdatedTable)
            m_dcPrimaryKey = Columns(FieldNamePrimaryKey)
            m_dcOperation = Columns(FieldNameOperation)
        End Sub

        ''' <summary>
        ''' Builds the schema from scratch. The Columns.Add order fixes the ordinals that the
        ''' positional array in AddDeltaUpdatesRow relies on, and no column accepts DBNull.
        ''' </summary>
        Private Sub InitClass()
            m_dcDeltaID = New DataColumn(FieldNameDeltaID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcDeltaID.AllowDBNull = False
            Columns.Add(m_dcDeltaID)

            m_dcUpdatedTable = New DataColumn(FieldNameUpdatedTable, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcUpdatedTable.AllowDBNull = False
            Columns.Add(m_dcUpdatedTable)

            m_dcPrimaryKey = New DataColumn(FieldNamePrimaryKey, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcPrimaryKey.AllowDBNull = False
            Columns.Add(m_dcPrimaryKey)

            m_dcOperation = New DataColumn(FieldNameOperation, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcOperation.AllowDBNull = False
            Columns.Add(m_dcOperation)
        End Sub

        ''' <summary>
        ''' Returns a detached row. The caller sets its properties and then passes it to
        ''' AddDeltaUpdatesRow.
        ''' </summary>
        Public Function NewDeltaUpdatesRow() As clsRalbetoDrDeltaUpdates
            Return CType(NewRow, clsRalbetoDrDeltaUpdates)
        End Function

        Protected Overrides Function NewRowFromBuilder( _
                    ByVal builder As DataRowBuilder) _
                As DataRow
            ' NewRow creates rows through this method. Without it, the casts to
            ' clsRalbetoDrDeltaUpdates in NewDeltaUpdatesRow and AddDeltaUpdatesRow would fail.
            Return New clsRalbetoDrDeltaUpdates(builder)
        End Function

        Protected Overrides Function GetRowType() _
                As System.Type
            Return GetType(clsRalbetoDrDeltaUpdates)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers see the change before typed
        ''' ones. The test on the event's hidden backing field avoids building event args when no
        ''' one is subscribed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (DeltaUpdatesRowChangedEvent) Is Nothing) Then
                RaiseEvent DeltaUpdatesRowChanged(Me, New clsRalbetoDtDeltaUpdatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeltaUpdates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (DeltaUpdatesRowChangingEvent) Is Nothing) Then
                RaiseEvent DeltaUpdatesRowChanging(Me, New clsRalbetoDtDeltaUpdatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeltaUpdates), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Follows the same order as OnRowChanged: base notification first, then the typed event
        ''' only if it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (DeltaUpdatesRowDeletedEvent) Is Nothing) Then
                RaiseEvent DeltaUpdatesRowDeleted(Me, New clsRalbetoDtDeltaUpdatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeltaUpdates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (DeltaUpdatesRowDeletingEvent) Is Nothing) Then
                RaiseEvent DeltaUpdatesRowDeleting(Me, New clsRalbetoDtDeltaUpdatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeltaUpdates), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of marking it Deleted,
        ''' so no deleted state is left for a later update pass.
        ''' </summary>
        Public Sub RemoveDeltaUpdatesRow(ByVal row As clsRalbetoDrDeltaUpdates)
            Rows.Remove(row)
        End Sub
    End Class

    Friend Class clsRalbetoDrDeltaUpdates
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor. Every property goes through this reference to reach its
        ''' column.
        ''' </summary>
        Private m_dtDeltaUpdates As clsRalbetoDtDeltaUpdates

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached once at construction, so rows must come from a
            ' clsRalbetoDtDeltaUpdates table or this cast fails.
            m_dtDeltaUpdates = CType(Me.Table, clsRalbetoDtDeltaUpdates)
        End Sub

        ''' <summary>
        ''' Each property indexes the row by the owning table's column object rather than by name.
        ''' With Option Strict Off, the getter's CType converts the stored object.
        ''' </summary>
        Public Property DeltaID() As Integer
            Get
                Return CType(Me(m_dtDeltaUpdates.DeltaIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtDeltaUpdates.DeltaIDColumn) = value
            End Set
        End Property

        Public Property UpdatedTable() As String
            Get
                Return CType(Me(m_dtDeltaUpdates.UpdatedTableColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtDeltaUpdates.UpdatedTableColumn) = value
            End Set
        End Property

        Public Property PrimaryKey() As Integer
            Get
                Return CType(Me(m_dtDeltaUpdates.PrimaryKeyColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtDeltaUpdates.PrimaryKeyColumn) = value
            End Set
        End Property

        Public Property Operation() As Integer
            Get
                Return CType(Me(m_dtDeltaUpdates.OperationColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtDeltaUpdates.OperationColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Captures the row and the action when the event is raised. Both are exposed read-only.
    ''' </summary>
    Friend Class clsRalbetoDtDeltaUpdatesRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrDeltaUpdates
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrDeltaUpdates, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrDeltaUpdates
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class

End Class
