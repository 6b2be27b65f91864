' Defines a typed DataTable of goods-received detail lines, its typed DataRow and the
' event-argument type that carries such a row. InitClass builds ten columns in a fixed order and
' keeps them in column fields, and InitVars rebinds those fields by name after cloning.
' NewRowFromBuilder makes the table create clsDrGoodsReceivedDetails rows, so the casts elsewhere
' in this file hold. Each row property reads and writes through the owning table's column fields,
' and the four nullable columns throw StrongTypingException on DBNull and have Is...Null and
' Set...Null helpers. The base DataTable row change and delete notifications are raised again as
' typed events.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbGoodsReceivedDetails

    Partial Friend Class clsDtGoodsReceivedDetails
        Inherits TypedTableBase(Of clsDrGoodsReceivedDetails)

        ''' <summary>
        ''' Casts the row at the given position to the typed row. An index outside 0 to Rows.Count -
        ''' 1 makes the Rows collection throw before the cast runs.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrGoodsReceivedDetails
            Get
                Return CType(Me.Rows(index), clsDrGoodsReceivedDetails)
            End Get
        End Property

        ''' <summary>
        ''' Takes a row made by NewGoodsReceivedDetailsRow and filled by the caller. Rows.Add throws
        ''' if the row already belongs to this or another table.
        ''' </summary>
        Public Overloads Sub AddGoodsReceivedDetailsRow(ByVal row As clsDrGoodsReceivedDetails)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The parameters follow the column order built in InitClass, because ItemArray assigns
        ''' values by position. Date and Decimal parameters cannot carry DBNull, so a row needing a
        ''' null used-by date or temperature must be built with NewGoodsReceivedDetailsRow and the
        ''' Set...Null helpers instead.
        ''' </summary>
        Public Overloads Function AddGoodsReceivedDetailsRow(ByVal fldGoodsReceivedID As Long, ByVal fldProductCode As String, ByVal fldGoodsReceivedWeight As Decimal, ByVal fldGoodsReceivedQty As Decimal, ByVal fldGoodsReceivedType As String, ByVal fldGoodsReceivedItemProcessed As Boolean, ByVal fldGoodsReceivedBatchNo As String, ByVal fldGoodsReceivedUsedBy As Date, ByVal fldGoodsReceivedTemp As Decimal, ByVal fldGoodsReceivedItemNote As String) As clsDrGoodsReceivedDetails
            Dim rowclsDrGoodsReceivedDetails As clsDrGoodsReceivedDetails = CType(Me.NewRow, clsDrGoodsReceivedDetails)
            ' The values are matched to columns by position. For example,
            ' fldGoodsReceivedItemProcessed is the sixth value and fills the sixth column.
            ' Reordering the columns in InitClass without changing this array would put values
            ' into the wrong columns or fail the type conversion.
            Dim columnValuesArray() As Object = New Object() {fldGoodsReceivedID, fldProductCode, fldGoodsReceivedWeight, fldGoodsReceivedQty, fldGoodsReceivedType, fldGoodsReceivedItemProcessed, fldGoodsReceivedBatchNo, fldGoodsReceivedUsedBy, fldGoodsReceivedTemp, fldGoodsReceivedItemNote}
            rowclsDrGoodsReceivedDetails.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrGoodsReceivedDetails)
            Return rowclsDrGoodsReceivedDetails
        End Function

        ''' <summary>
        ''' The base Clone gets its new instance from CreateInstance, which is why the cast
        ''' succeeds. InitVars then points the clone's column fields at the clone's own columns, so
        ''' the typed accessors on the clone's rows read the clone and not the source table.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtGoodsReceivedDetails = CType(MyBase.Clone, clsDtGoodsReceivedDetails)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Supplies this derived type whenever the base DataTable has to create a new table of the
        ''' same kind.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtGoodsReceivedDetails
        End Function

        ''' <summary>
        ''' Looks up each column by its field-name constant. The string indexer of
        ''' DataColumnCollection returns Nothing for a missing name, which would leave that field
        ''' Nothing. Call this again whenever the Columns collection is rebuilt, as Clone does.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldGoodsReceivedID = Me.Columns(FieldNamefldGoodsReceivedID)
            Me.m_dcfldProductCode = Me.Columns(FieldNamefldProductCode)
            Me.m_dcfldGoodsReceivedWeight = Me.Columns(FieldNamefldGoodsReceivedWeight)
            Me.m_dcfldGoodsReceivedQty = Me.Columns(FieldNamefldGoodsReceivedQty)
            Me.m_dcfldGoodsReceivedType = Me.Columns(FieldNamefldGoodsReceivedType)
            Me.m_dcfldGoodsReceivedItemProcessed = Me.Columns(FieldNamefldGoodsReceivedItemProcessed)
            Me.m_dcfldGoodsReceivedBatchNo = Me.Columns(FieldNamefldGoodsReceivedBatchNo)
            Me.m_dcfldGoodsReceivedUsedBy = Me.Columns(FieldNamefldGoodsReceivedUsedBy)
            Me.m_dcfldGoodsReceivedTemp = Me.Columns(FieldNamefldGoodsReceivedTemp)
            Me.m_dcfldGoodsReceivedItemNote = Me.Columns(FieldNamefldGoodsReceivedItemNote)
        End Sub

        ''' <summary>
        ''' Creates the ten columns in the order that AddGoodsReceivedDetailsRow depends on. The
        ''' first six reject DBNull. The last four allow it, and their row properties get the DBNull
        ''' handling and helpers. MappingType.Element makes each column serialize as an XML child
        ''' element.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldGoodsReceivedID = New DataColumn(FieldNamefldGoodsReceivedID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsReceivedID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldGoodsReceivedID)
            Me.m_dcfldProductCode = New DataColumn(FieldNamefldProductCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductCode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductCode)
            Me.m_dcfldGoodsReceivedWeight = New DataColumn(FieldNamefldGoodsReceivedWeight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsReceivedWeight.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldGoodsReceivedWeight)
            Me.m_dcfldGoodsReceivedQty = New DataColumn(FieldNamefldGoodsReceivedQty, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsReceivedQty.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldGoodsReceivedQty)
            Me.m_dcfldGoodsReceivedType = New DataColumn(FieldNamefldGoodsReceivedType, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsReceivedType.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldGoodsReceivedType)
            Me.m_dcfldGoodsReceivedItemProcessed = New DataColumn(FieldNamefldGoodsReceivedItemProcessed, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsReceivedItemProcessed.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldGoodsReceivedItemProcessed)
            Me.m_dcfldGoodsReceivedBatchNo = New DataColumn(FieldNamefldGoodsReceivedBatchNo, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsReceivedBatchNo.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldGoodsReceivedBatchNo)
            Me.m_dcfldGoodsReceivedUsedBy = New DataColumn(FieldNamefldGoodsReceivedUsedBy, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsReceivedUsedBy.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldGoodsReceivedUsedBy)
            Me.m_dcfldGoodsReceivedTemp = New DataColumn(FieldNamefldGoodsReceivedTemp, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsReceivedTemp.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldGoodsReceivedTemp)
            Me.m_dcfldGoodsReceivedItemNote = New DataColumn(FieldNamefldGoodsReceivedItemNote, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsReceivedItemNote.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldGoodsReceivedItemNote)
        End Sub

        ''' <summary>
        ''' Returns a detached typed row that goes through NewRowFromBuilder. It is not in Rows
        ''' until it is passed to AddGoodsReceivedDetailsRow.
        ''' </summary>
        Public Function NewGoodsReceivedDetailsRow() As clsDrGoodsReceivedDetails
            Return CType(Me.NewRow, clsDrGoodsReceivedDetails)
        End Function

        ''' <summary>
        ''' Called by the base NewRow, so every row this table creates is a
        ''' clsDrGoodsReceivedDetails. The casts in Item, AddGoodsReceivedDetailsRow,
        ''' NewGoodsReceivedDetailsRow and the event overrides rely on this.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrGoodsReceivedDetails(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type to use when it builds typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrGoodsReceivedDetails)
        End Function

        ''' <summary>
        ''' Runs the base first, so the untyped RowChanged handlers fire before the typed event.
        ''' Testing the event's backing delegate field skips building event arguments when nothing
        ''' has subscribed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.GoodsReceivedDetailsRowChangedEvent) Is Nothing) Then
                RaiseEvent GoodsReceivedDetailsRowChanged(Me, New clsDtGoodsReceivedDetailsRowChangeEventArgs(CType(e.Row, clsDrGoodsReceivedDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the change is applied. An exception thrown by a typed handler propagates
        ''' out of the call that changed the row.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.GoodsReceivedDetailsRowChangingEvent) Is Nothing) Then
                RaiseEvent GoodsReceivedDetailsRowChanging(Me, New clsDtGoodsReceivedDetailsRowChangeEventArgs(CType(e.Row, clsDrGoodsReceivedDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row is already deleted at this point, so reading its current values through the
        ''' typed properties throws. Handlers should use e.Action or the original row version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.GoodsReceivedDetailsRowDeletedEvent) Is Nothing) Then
                RaiseEvent GoodsReceivedDetailsRowDeleted(Me, New clsDtGoodsReceivedDetailsRowChangeEventArgs(CType(e.Row, clsDrGoodsReceivedDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before deletion, while the row's values can still be read through the typed
        ''' properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.GoodsReceivedDetailsRowDeletingEvent) Is Nothing) Then
                RaiseEvent GoodsReceivedDetailsRowDeleting(Me, New clsDtGoodsReceivedDetailsRowChangeEventArgs(CType(e.Row, clsDrGoodsReceivedDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted. A later data-adapter
        ''' update therefore sees no delete for it.
        ''' </summary>
        Public Sub RemoveGoodsReceivedDetailsRow(ByVal row As clsDrGoodsReceivedDetails)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' The handler signature shared by the four typed row events raised above.
        ''' </summary>
        Public Delegate Sub GoodsReceivedDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtGoodsReceivedDetailsRowChangeEventArgs)
    End Class

    Friend Class clsDrGoodsReceivedDetails
        Inherits DataRow

        ''' <summary>
        ''' The owning typed table, cached once at construction. Every property uses it to reach the
        ''' column objects instead of looking them up by name on each access.
        ''' </summary>
        Private m_dtGoodsReceivedDetails As clsDtGoodsReceivedDetails

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table. Because only
            ' NewRowFromBuilder creates these rows, the table is always a
            ' clsDtGoodsReceivedDetails here.
            Me.m_dtGoodsReceivedDetails = CType(Me.Table, clsDtGoodsReceivedDetails)
        End Sub

        ''' <summary>
        ''' The non-nullable columns have no try/catch. If a new row's value was never set, it is
        ''' still DBNull and this CType throws InvalidCastException directly.
        ''' </summary>
        Public Property fldGoodsReceivedID() As Long
            Get
                Return CType(Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                ' The column's DataType checks the value on assignment, and constraints are
                ' enforced when the row is added or its edit ends.
                Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedIDColumn) = value
            End Set
        End Property

        Public Property fldProductCode() As String
            Get
                Return CType(Me(Me.m_dtGoodsReceivedDetails.fldProductCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGoodsReceivedDetails.fldProductCodeColumn) = value
            End Set
        End Property

        Public Property fldGoodsReceivedWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedWeightColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedWeightColumn) = value
            End Set
        End Property

        Public Property fldGoodsReceivedQty() As Decimal
            Get
                Return CType(Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedQtyColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedQtyColumn) = value
            End Set
        End Property

        Public Property fldGoodsReceivedType() As String
            Get
                Return CType(Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedTypeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedTypeColumn) = value
            End Set
        End Property

        Public Property fldGoodsReceivedItemProcessed() As Boolean
            Get
                Return CType(Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedItemProcessedColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedItemProcessedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The value is nullable. Reading DBNull makes CType throw InvalidCastException, which is
        ''' rethrown as StrongTypingException with the original as its inner exception, so callers
        ''' should test IsfldGoodsReceivedBatchNoNull first.
        ''' </summary>
        Public Property fldGoodsReceivedBatchNo() As String
            Get
                Try
                    Return CType(Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedBatchNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldGoodsReceivedBatchNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedBatchNoColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Checks the current value against DBNull by using the cached column object.
        ''' </summary>
        Public Function IsfldGoodsReceivedBatchNoNull() As Boolean
            Return Me.IsNull(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedBatchNoColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, which AllowDBNull = True permits for this column.
        ''' </summary>
        Public Sub SetfldGoodsReceivedBatchNoNull()
            Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedBatchNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Date is a value type, so DBNull cannot be returned and a null used-by date surfaces as
        ''' StrongTypingException. Test IsfldGoodsReceivedUsedByNull before reading.
        ''' </summary>
        Public Property fldGoodsReceivedUsedBy() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedUsedByColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldGoodsReceivedUsedBy' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedUsedByColumn) = value
            End Set
        End Property

        Public Function IsfldGoodsReceivedUsedByNull() As Boolean
            Return Me.IsNull(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedUsedByColumn)
        End Function

        ''' <summary>
        ''' This is the only member here that can clear the used-by date, because the setter takes a
        ''' non-nullable Date.
        ''' </summary>
        Public Sub SetfldGoodsReceivedUsedByNull()
            Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedUsedByColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Follows the same DBNull handling as fldGoodsReceivedUsedBy. A missing temperature throws
        ''' on read instead of returning 0, so a null value is not mistaken for a zero reading.
        ''' </summary>
        Public Property fldGoodsReceivedTemp() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedTempColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldGoodsReceivedTemp' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedTempColumn) = value
            End Set
        End Property

        Public Function IsfldGoodsReceivedTempNull() As Boolean
            Return Me.IsNull(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedTempColumn)
        End Function

        ''' <summary>
        ''' Clears the temperature. The Decimal setter cannot express a missing value.
        ''' </summary>
        Public Sub SetfldGoodsReceivedTempNull()
            Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedTempColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A DBNull note throws StrongTypingException on read. Guard the read with
        ''' IsfldGoodsReceivedItemNoteNull.
        ''' </summary>
        Public Property fldGoodsReceivedItemNote() As String
            Get
                Try
                    Return CType(Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedItemNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldGoodsReceivedItemNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedItemNoteColumn) = value
            End Set
        End Property

        Public Function IsfldGoodsReceivedItemNoteNull() As Boolean
            Return Me.IsNull(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedItemNoteColumn)
        End Function

        Public Sub SetfldGoodsReceivedItemNoteNull()
            Me(Me.m_dtGoodsReceivedDetails.fldGoodsReceivedItemNoteColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction that the four typed table events pass to
    ''' handlers.
    ''' </summary>
    Friend Class clsDtGoodsReceivedDetailsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrGoodsReceivedDetails

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are set only here and exposed read-only, so a handler cannot replace the row
        ''' or the action it receives.
        ''' </summary>
        Public Sub New(ByVal row As clsDrGoodsReceivedDetails, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrGoodsReceivedDetails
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
