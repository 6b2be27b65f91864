' Defines a strongly typed lot-schedule table, its row type and a row-change event argument type,
' all nested in clsDbLotSchedule. The table builds sixteen columns in a fixed order and overrides
' DataTable's row factory, so every row it creates is a clsDrLotSchedule. Each row caches its
' owning table once and uses it to reach the column objects from its typed properties. The table
' forwards the base row changed, changing, deleted and deleting notifications as typed events,
' after the base handling has run. Each typed event carries a clsDtLotScheduleRowChangeEventArgs
' that pairs the typed row with its DataRowAction, and the four nullable columns get Is...Null and
' Set...Null helpers on the row.
Partial Friend NotInheritable Class clsDbLotSchedule
    Partial Friend Class clsDtLotSchedule
        Inherits System.Data.TypedTableBase(Of clsDrLotSchedule)
        
        ''' <summary>
        ''' Creates each column as an element-mapped DataColumn with no expression and adds it to
        ''' Columns. The add order fixes each column's ordinal, so reordering these blocks changes
        ''' positional access and the XML element order. Columns with AllowDBNull false reject a row
        ''' holding DBNull there once it is in the table.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldLotScheduleID = New System.Data.DataColumn(FieldNamefldLotScheduleID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' No default value is set for the ID, so callers must assign it before adding a row.
            Me.m_dcfldLotScheduleID.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleID)
            
            Me.m_dcfldLotScheduleDeliveryDate = New System.Data.DataColumn(FieldNamefldLotScheduleDeliveryDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotScheduleDeliveryDate.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleDeliveryDate)
            
            Me.m_dcfldLotScheduleKillDate = New System.Data.DataColumn(FieldNamefldLotScheduleKillDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotScheduleKillDate.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleKillDate)
            
            Me.m_dcfldLotScheduleBoneDate = New System.Data.DataColumn(FieldNamefldLotScheduleBoneDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotScheduleBoneDate.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleBoneDate)
            
            Me.m_dcfldLotScheduleClosed = New System.Data.DataColumn(FieldNamefldLotScheduleClosed, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotScheduleClosed.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleClosed)
            
            Me.m_dcfldProducerID = New System.Data.DataColumn(FieldNamefldProducerID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' Producer, agent and processor IDs may be DBNull; the row guards reads of them with
            ' Is...Null checks.
            Me.m_dcfldProducerID.AllowDBNull = true
            Me.Columns.Add(m_dcfldProducerID)
            
            Me.m_dcfldAgentID = New System.Data.DataColumn(FieldNamefldAgentID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldAgentID.AllowDBNull = true
            Me.Columns.Add(m_dcfldAgentID)
            
            Me.m_dcfldProcessorID = New System.Data.DataColumn(FieldNamefldProcessorID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProcessorID.AllowDBNull = true
            Me.Columns.Add(m_dcfldProcessorID)
            
            Me.m_dcfldLotScheduleNote = New System.Data.DataColumn(FieldNamefldLotScheduleNote, GetType(String), Nothing, System.Data.MappingType.Element)
            ' The note is non-nullable and has no default, so a new row needs a note string before
            ' it is added.
            Me.m_dcfldLotScheduleNote.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleNote)
            
            Me.m_dcfldLotScheduleCount = New System.Data.DataColumn(FieldNamefldLotScheduleCount, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotScheduleCount.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleCount)
            
            Me.m_dcfldLotScheduleMalePrice = New System.Data.DataColumn(FieldNamefldLotScheduleMalePrice, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotScheduleMalePrice.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleMalePrice)
            
            Me.m_dcfldLotScheduleFemalePrice = New System.Data.DataColumn(FieldNamefldLotScheduleFemalePrice, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotScheduleFemalePrice.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleFemalePrice)
            
            Me.m_dcfldLotScheduleBone = New System.Data.DataColumn(FieldNamefldLotScheduleBone, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotScheduleBone.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleBone)
            
            Me.m_dcfldLotScheduleOver = New System.Data.DataColumn(FieldNamefldLotScheduleOver, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldLotScheduleOver.AllowDBNull = false
            Me.Columns.Add(m_dcfldLotScheduleOver)
            
            ' The species code is stored as Short, which matches the row's fldSpecieCode property
            ' type.
            Me.m_dcfldSpecieCode = New System.Data.DataColumn(FieldNamefldSpecieCode, GetType(Short), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSpecieCode.AllowDBNull = false
            Me.Columns.Add(m_dcfldSpecieCode)
            
            ' This is the only nullable text column.
            Me.m_dcfldGradeFedCode = New System.Data.DataColumn(FieldNamefldGradeFedCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGradeFedCode.AllowDBNull = true
            Me.Columns.Add(m_dcfldGradeFedCode)
        End Sub
        
        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so this cast always succeeds. The row is detached
        ''' and is not in Rows until it is added.
        ''' </summary>
        Public Function NewLotScheduleRow() As clsDrLotSchedule
            Return CType(Me.NewRow,clsDrLotSchedule)
        End Function
        
        ''' <summary>
        ''' DataTable calls this for every row it creates, which is what makes every row of this
        ''' table a clsDrLotSchedule.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsDrLotSchedule(builder)
        End Function
        
        ''' <summary>
        ''' DataTable uses this type when it creates arrays of rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrLotSchedule)
        End Function
        
        ''' <summary>
        ''' Base handling runs first, so handlers on the standard RowChanged event fire before the
        ''' typed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The event's backing delegate is Nothing when no handler is attached, and the check
            ' avoids building event args that nobody would receive.
            If (Not (Me.LotScheduleRowChangedEvent) Is Nothing) Then
                ' The cast relies on NewRowFromBuilder having made every row a clsDrLotSchedule.
                RaiseEvent LotScheduleRowChanged(Me, New clsDtLotScheduleRowChangeEventArgs(CType(e.Row,clsDrLotSchedule), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            ' Same pattern as OnRowChanged, but it fires before the change is applied.
            If (Not (Me.LotScheduleRowChangingEvent) Is Nothing) Then
                RaiseEvent LotScheduleRowChanging(Me, New clsDtLotScheduleRowChangeEventArgs(CType(e.Row,clsDrLotSchedule), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' This runs after the row is marked deleted, so reading its typed properties here can
        ''' throw because a deleted row has no current version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.LotScheduleRowDeletedEvent) Is Nothing) Then
                RaiseEvent LotScheduleRowDeleted(Me, New clsDtLotScheduleRowChangeEventArgs(CType(e.Row,clsDrLotSchedule), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' This runs before deletion, while the row's values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.LotScheduleRowDeletingEvent) Is Nothing) Then
                RaiseEvent LotScheduleRowDeleting(Me, New clsDtLotScheduleRowChangeEventArgs(CType(e.Row,clsDrLotSchedule), e.Action))
            End If
        End Sub
        
        Public Sub RemoveLotScheduleRow(ByVal row As clsDrLotSchedule)
            ' Rows.Remove deletes and accepts in one step. The row is detached rather than left as
            ' Deleted, so no pending delete remains for a later database update.
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' This signature is shared by all four typed row events.
        ''' </summary>
        Public Delegate Sub LotScheduleRowChangeEventHandler(sender As Object, e As clsDtLotScheduleRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''     Represents strongly typed DataRow class.
    '''</summary>
    Friend Class clsDrLotSchedule
        Inherits System.Data.DataRow
        
        ''' <summary>
        ''' The owning table is captured once so each property reaches its DataColumn without
        ''' casting Table on every access.
        ''' </summary>
        Private m_dtLotSchedule As clsDtLotSchedule
        
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already tied the row to its table, so Me.Table is set at this point.
            Me.m_dtLotSchedule = CType(Me.Table,clsDtLotSchedule)
        End Sub
        
        Public Property fldLotScheduleID() As Long
            Get
                ' Indexing by DataColumn reads the current version. On a fresh row from
                ' NewLotScheduleRow whose ID is not yet set, the column holds DBNull and this cast
                ' throws a plain InvalidCastException.
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleIDColumn) = value
            End Set
        End Property
        
        Public Property fldLotScheduleDeliveryDate() As Date
            Get
                ' Date is System.DateTime, the column's declared type, so the cast only unboxes
                ' the stored value.
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleDeliveryDateColumn),Date)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleDeliveryDateColumn) = value
            End Set
        End Property
        
        Public Property fldLotScheduleKillDate() As Date
            Get
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleKillDateColumn),Date)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleKillDateColumn) = value
            End Set
        End Property
        
        Public Property fldLotScheduleBoneDate() As Date
            Get
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleBoneDateColumn),Date)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleBoneDateColumn) = value
            End Set
        End Property
        
        Public Property fldLotScheduleClosed() As Boolean
            Get
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleClosedColumn),Boolean)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleClosedColumn) = value
            End Set
        End Property
        
        Public Property fldProducerID() As Long
            Get
                ' The column is nullable. Reading DBNull makes CType throw InvalidCastException,
                ' which is rethrown as StrongTypingException, so check IsfldProducerIDNull before
                ' reading.
                Try 
                    Return CType(Me(Me.m_dtLotSchedule.fldProducerIDColumn),Long)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldProducerID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldProducerIDColumn) = value
            End Set
        End Property
        
        Public Function IsfldProducerIDNull() As Boolean
            ' True when the column holds DBNull in the current version.
            Return Me.IsNull(Me.m_dtLotSchedule.fldProducerIDColumn)
        End Function
        
        Public Sub SetfldProducerIDNull()
            ' Stores DBNull. This is the only way to clear the column, because assigning Nothing
            ' through the Long property stores 0.
            Me(Me.m_dtLotSchedule.fldProducerIDColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldAgentID() As Long
            Get
                ' Same DBNull guard as fldProducerID; check IsfldAgentIDNull first.
                Try 
                    Return CType(Me(Me.m_dtLotSchedule.fldAgentIDColumn),Long)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldAgentID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldAgentIDColumn) = value
            End Set
        End Property
        
        Public Function IsfldAgentIDNull() As Boolean
            Return Me.IsNull(Me.m_dtLotSchedule.fldAgentIDColumn)
        End Function
        
        Public Sub SetfldAgentIDNull()
            ' Clears the agent ID to DBNull; assigning Nothing to the Long property would store 0
            ' instead.
            Me(Me.m_dtLotSchedule.fldAgentIDColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldProcessorID() As Long
            Get
                ' Same DBNull guard as fldProducerID; check IsfldProcessorIDNull first.
                Try 
                    Return CType(Me(Me.m_dtLotSchedule.fldProcessorIDColumn),Long)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldProcessorID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldProcessorIDColumn) = value
            End Set
        End Property
        
        Public Function IsfldProcessorIDNull() As Boolean
            Return Me.IsNull(Me.m_dtLotSchedule.fldProcessorIDColumn)
        End Function
        
        Public Sub SetfldProcessorIDNull()
            ' Clears the processor ID to DBNull.
            Me(Me.m_dtLotSchedule.fldProcessorIDColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldLotScheduleNote() As String
            Get
                ' The column is non-nullable, so this plain cast has no StrongTypingException
                ' wrapper.
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleNoteColumn),String)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleNoteColumn) = value
            End Set
        End Property
        
        Public Property fldLotScheduleCount() As Integer
            Get
                ' The count is non-nullable Integer and is unboxed directly, with no range check.
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleCountColumn),Integer)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleCountColumn) = value
            End Set
        End Property
        
        Public Property fldLotScheduleMalePrice() As Decimal
            Get
                ' Prices are held as Decimal, so the getter returns exactly what was stored, with
                ' no rounding.
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleMalePriceColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleMalePriceColumn) = value
            End Set
        End Property
        
        Public Property fldLotScheduleFemalePrice() As Decimal
            Get
                ' The female price has the same Decimal handling as the male price.
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleFemalePriceColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleFemalePriceColumn) = value
            End Set
        End Property
        
        Public Property fldLotScheduleBone() As Integer
            Get
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleBoneColumn),Integer)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleBoneColumn) = value
            End Set
        End Property
        
        Public Property fldLotScheduleOver() As Integer
            Get
                Return CType(Me(Me.m_dtLotSchedule.fldLotScheduleOverColumn),Integer)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldLotScheduleOverColumn) = value
            End Set
        End Property
        
        Public Property fldSpecieCode() As Short
            Get
                ' The column type and the property type are both Short, so the unboxing matches.
                Return CType(Me(Me.m_dtLotSchedule.fldSpecieCodeColumn),Short)
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldSpecieCodeColumn) = value
            End Set
        End Property
        
        Public Property fldGradeFedCode() As String
            Get
                Try 
                    ' The column is nullable. A DBNull value makes the String cast fail and is
                    ' reported as StrongTypingException, so check IsfldGradeFedCodeNull before
                    ' reading.
                    Return CType(Me(Me.m_dtLotSchedule.fldGradeFedCodeColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldGradeFedCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtLotSchedule.fldGradeFedCodeColumn) = value
            End Set
        End Property
        
        Public Function IsfldGradeFedCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtLotSchedule.fldGradeFedCodeColumn)
        End Function
        
        Public Sub SetfldGradeFedCodeNull()
            ' Stores DBNull to mark the grade-fed code as absent.
            Me(Me.m_dtLotSchedule.fldGradeFedCodeColumn) = System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''     Row event argument class
    '''</summary>
    Friend Class clsDtLotScheduleRowChangeEventArgs
        Inherits System.EventArgs
        
        ''' <summary>
        ''' The row the event concerns, fixed at construction.
        ''' </summary>
        Private eventRow As clsDrLotSchedule
        
        ''' <summary>
        ''' What happened to the row, for example Add, Change or Delete.
        ''' </summary>
        Private eventAction As System.Data.DataRowAction
        
        ''' <summary>
        ''' Both values are set once here and exposed read-only afterward.
        ''' </summary>
        Public Sub New(ByVal row As clsDrLotSchedule, ByVal action As System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrLotSchedule
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
        
    End Class
    
End Class
