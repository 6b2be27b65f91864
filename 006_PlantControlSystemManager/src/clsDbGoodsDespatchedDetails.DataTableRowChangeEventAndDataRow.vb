' Defines a typed table and a typed row for despatched-goods detail lines, with six columns: an
' ID, a product code, a type, a quantity, a weight and a processed flag. InitClass builds the
' columns and stores each one in a field, and InitVars re-reads those fields by name after
' cloning. Rows are created through NewRow, which calls NewRowFromBuilder, so every row the table
' creates is a clsDrGoodsDespatchedDetails. Each row reaches its values through the column fields
' of the table that owns it. The base DataTable's row notifications are raised again as typed
' events, whose args carry the typed row and the DataRowAction.
Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails
    Partial Friend Class clsDtGoodsDespatchedDetails
        Inherits System.Data.TypedTableBase(Of clsDrGoodsDespatchedDetails)

        ''' <summary>
        ''' Use this with a row from NewGoodsDespatchedDetailsRow; a row that belongs to a different
        ''' table cannot be added, and Rows.Add fires the changing and changed overrides below.
        ''' </summary>
        Public Overloads Sub AddGoodsDespatchedDetailsRow(ByVal row As clsDrGoodsDespatchedDetails)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values are assigned by position through ItemArray, so their order must match the
        ''' column order set by InitClass. For example, (42, "P1", "T", 3, 12.5, False) puts 42 in
        ''' the ID column and 12.5 in the weight column. If the columns in InitClass are reordered
        ''' without changing this array, values land in the wrong columns or fail conversion. The
        ''' Boolean parameter means this overload can't leave the nullable processed column as
        ''' DBNull.
        ''' </summary>
        Public Overloads Function AddGoodsDespatchedDetailsRow(ByVal fldGoodsDespatchedID As Long, ByVal fldProductCode As String, ByVal fldGoodsDespatchedType As String, ByVal fldGoodsDespatchedQty As Decimal, ByVal fldGoodsDespatchedWeight As Decimal, ByVal fldGoodsDespatchedItemProcessed As Boolean) As clsDrGoodsDespatchedDetails
            Dim rowclsDrGoodsDespatchedDetails As clsDrGoodsDespatchedDetails = CType(Me.NewRow, clsDrGoodsDespatchedDetails)
            Dim columnValuesArray() As Object = New Object() {fldGoodsDespatchedID, fldProductCode, fldGoodsDespatchedType, fldGoodsDespatchedQty, fldGoodsDespatchedWeight, fldGoodsDespatchedItemProcessed}
            ' The row is still detached here, so the Rows.Add on the next line is what raises the
            ' typed RowChanging and RowChanged events.
            rowclsDrGoodsDespatchedDetails.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrGoodsDespatchedDetails)
            Return rowclsDrGoodsDespatchedDetails
        End Function

        ''' <summary>
        ''' MyBase.Clone creates the new instance through CreateInstance and copies the schema.
        ''' InitVars then re-reads the column fields from the clone's own Columns, so the typed
        ''' accessors on its rows resolve against the clone's columns.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As clsDtGoodsDespatchedDetails = CType(MyBase.Clone, clsDtGoodsDespatchedDetails)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable calls this whenever it needs a new empty table of the same type.
        ''' Returning the typed class is what lets the CType in Clone succeed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New clsDtGoodsDespatchedDetails()
        End Function

        ''' <summary>
        ''' The lookups are by column name, and the name indexer returns Nothing for a missing
        ''' column. In that case the field stays Nothing and the row properties that use it fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldGoodsDespatchedID = MyBase.Columns(FieldNamefldGoodsDespatchedID)
            Me.m_dcfldProductCode = MyBase.Columns(FieldNamefldProductCode)
            Me.m_dcfldGoodsDespatchedType = MyBase.Columns(FieldNamefldGoodsDespatchedType)
            Me.m_dcfldGoodsDespatchedQty = MyBase.Columns(FieldNamefldGoodsDespatchedQty)
            Me.m_dcfldGoodsDespatchedWeight = MyBase.Columns(FieldNamefldGoodsDespatchedWeight)
            Me.m_dcfldGoodsDespatchedItemProcessed = MyBase.Columns(FieldNamefldGoodsDespatchedItemProcessed)
        End Sub

        ''' <summary>
        ''' The order in which columns are added fixes their ItemArray positions, which
        ''' AddGoodsDespatchedDetailsRow depends on. Every column except the processed flag rejects
        ''' DBNull.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldGoodsDespatchedID = New System.Data.DataColumn(FieldNamefldGoodsDespatchedID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsDespatchedID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldGoodsDespatchedID)
            Me.m_dcfldProductCode = New System.Data.DataColumn(FieldNamefldProductCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProductCode)
            Me.m_dcfldGoodsDespatchedType = New System.Data.DataColumn(FieldNamefldGoodsDespatchedType, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsDespatchedType.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldGoodsDespatchedType)
            Me.m_dcfldGoodsDespatchedQty = New System.Data.DataColumn(FieldNamefldGoodsDespatchedQty, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsDespatchedQty.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldGoodsDespatchedQty)
            Me.m_dcfldGoodsDespatchedWeight = New System.Data.DataColumn(FieldNamefldGoodsDespatchedWeight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGoodsDespatchedWeight.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldGoodsDespatchedWeight)
            Me.m_dcfldGoodsDespatchedItemProcessed = New System.Data.DataColumn(FieldNamefldGoodsDespatchedItemProcessed, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            ' This is the only nullable column, which is why only it has Is...Null and Set...Null
            ' helpers on the row.
            Me.m_dcfldGoodsDespatchedItemProcessed.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldGoodsDespatchedItemProcessed)
        End Sub

        ''' <summary>
        ''' The row is detached and is not in Rows until it is passed to
        ''' AddGoodsDespatchedDetailsRow(row). NewRow goes through NewRowFromBuilder, so the cast
        ''' holds.
        ''' </summary>
        Public Function NewGoodsDespatchedDetailsRow() As clsDrGoodsDespatchedDetails
            Return CType(Me.NewRow, clsDrGoodsDespatchedDetails)
        End Function

        ''' <summary>
        ''' Every CType to clsDrGoodsDespatchedDetails in this class rests on this factory returning
        ''' the typed row.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsDrGoodsDespatchedDetails(builder)
        End Function

        ''' <summary>
        ''' Tells the base DataTable which row class to use when it creates arrays of rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrGoodsDespatchedDetails)
        End Function

        ''' <summary>
        ''' The base call runs first, so ordinary RowChanged handlers fire before the typed event.
        ''' The check on the event's backing delegate skips creating event args when nothing is
        ''' subscribed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.GoodsDespatchedDetailsRowChangedEvent) Is Nothing) Then
                RaiseEvent GoodsDespatchedDetailsRowChanged(Me, New clsDtGoodsDespatchedDetailsRowChangeEventArgs(CType(e.Row, clsDrGoodsDespatchedDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' This fires before the change is applied, so an exception thrown by a typed handler
        ''' propagates to the code that made the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.GoodsDespatchedDetailsRowChangingEvent) Is Nothing) Then
                RaiseEvent GoodsDespatchedDetailsRowChanging(Me, New clsDtGoodsDespatchedDetailsRowChangeEventArgs(CType(e.Row, clsDrGoodsDespatchedDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By the time this fires, e.Row is in the Deleted state, so handlers can read its current
        ''' values only through DataRowVersion.Original.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.GoodsDespatchedDetailsRowDeletedEvent) Is Nothing) Then
                RaiseEvent GoodsDespatchedDetailsRowDeleted(Me, New clsDtGoodsDespatchedDetailsRowChangeEventArgs(CType(e.Row, clsDrGoodsDespatchedDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' This fires while the row can still be read normally, before it is marked Deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.GoodsDespatchedDetailsRowDeletingEvent) Is Nothing) Then
                RaiseEvent GoodsDespatchedDetailsRowDeleting(Me, New clsDtGoodsDespatchedDetailsRowChangeEventArgs(CType(e.Row, clsDrGoodsDespatchedDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and detaches it at once, so the row is not left in a Deleted
        ''' state for a later update to pick up.
        ''' </summary>
        Public Sub RemoveGoodsDespatchedDetailsRow(ByVal row As clsDrGoodsDespatchedDetails)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub GoodsDespatchedDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtGoodsDespatchedDetailsRowChangeEventArgs)

    End Class


    ''' <summary>
    ''' Each property reads and writes through the column fields of the owning table, so those
    ''' fields must already be set by InitClass or InitVars.
    ''' </summary>
    Friend Class clsDrGoodsDespatchedDetails
        Inherits System.Data.DataRow

        ''' <summary>
        ''' This is set once in the constructor and never reassigned.
        ''' </summary>
        Private m_dtGoodsDespatchedDetails As clsDtGoodsDespatchedDetails

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The cast works because NewRowFromBuilder is the only place shown that creates these
            ' rows, and the builder comes from a clsDtGoodsDespatchedDetails.
            Me.m_dtGoodsDespatchedDetails = CType(Me.Table, clsDtGoodsDespatchedDetails)
        End Sub

        ''' <summary>
        ''' On a new detached row that has not had this value set, the stored value is DBNull. CType
        ''' then throws InvalidCastException, not the StrongTypingException used for the nullable
        ''' column; the same holds for the other non-nullable getters.
        ''' </summary>
        Public Property fldGoodsDespatchedID() As Long
            Get
                Return CType(Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedIDColumn) = Value
            End Set
        End Property

        Public Property fldProductCode() As String
            Get
                Return CType(Me(Me.m_dtGoodsDespatchedDetails.fldProductCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtGoodsDespatchedDetails.fldProductCodeColumn) = Value
            End Set
        End Property

        Public Property fldGoodsDespatchedType() As String
            Get
                Return CType(Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedTypeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedTypeColumn) = Value
            End Set
        End Property

        Public Property fldGoodsDespatchedQty() As Decimal
            Get
                Return CType(Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedQtyColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedQtyColumn) = Value
            End Set
        End Property

        Public Property fldGoodsDespatchedWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedWeightColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedWeightColumn) = Value
            End Set
        End Property

        Public Property fldGoodsDespatchedItemProcessed() As Boolean
            Get
                ' Only this getter turns the cast failure on DBNull into a StrongTypingException.
                ' Callers avoid it by checking IsfldGoodsDespatchedItemProcessedNull first.
                Try
                    Return CType(Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedItemProcessedColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldGoodsDespatchedItemProcessed' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedItemProcessedColumn) = Value
            End Set
        End Property

        Public Function IsfldGoodsDespatchedItemProcessedNull() As Boolean
            Return Me.IsNull(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedItemProcessedColumn)
        End Function

        ''' <summary>
        ''' Storing DBNull is allowed only because InitClass sets AllowDBNull to True for this
        ''' column.
        ''' </summary>
        Public Sub SetfldGoodsDespatchedItemProcessedNull()
            Me(Me.m_dtGoodsDespatchedDetails.fldGoodsDespatchedItemProcessedColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Row event argument class
    ''' </summary>
    Friend Class clsDtGoodsDespatchedDetailsRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set only by the constructor and exposed read-only.
        ''' </summary>
        Private eventRow As clsDrGoodsDespatchedDetails
        Private eventAction As DataRowAction

        ''' <summary>
        ''' The OnRow overrides create one of these for each notification, passing e.Row cast to the
        ''' typed row and e.Action, such as Add, Change or Delete.
        ''' </summary>
        Public Sub New(ByVal row As clsDrGoodsDespatchedDetails, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrGoodsDespatchedDetails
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
