' Supplies the typed ProductLevels table, its typed row and the event-argument class for that
' table's row events, all nested in clsDbProductLevels. The table creates its rows through
' NewRowFromBuilder, so each row it makes is a clsDrProductLevels. That row caches its owning
' table to reach the column objects behind each typed property. Each row-change hook first runs
' the standard DataTable notification. Then, when a handler is attached, it raises a typed event
' whose clsDtProductLevelsRowChangeEventArgs carries the row and its DataRowAction.
Partial Friend NotInheritable Class clsDbProductLevels
    Partial Friend Class clsDtProductLevels
        Inherits Global.System.Data.TypedTableBase(Of clsDrProductLevels)
        
        ''' <summary>
        ''' Creates a detached row with this table's schema. The cast holds because NewRow builds
        ''' rows through NewRowFromBuilder below. The row joins the table only when it is added to
        ''' Rows.
        ''' </summary>
        Public Function NewProductLevelsRow() As clsDrProductLevels
            Return CType(Me.NewRow,clsDrProductLevels)
        End Function
        
        ''' <summary>
        ''' The base DataTable calls this whenever it needs a new row, so NewRow, loading and
        ''' merging all produce clsDrProductLevels instances.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrProductLevels(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base table which row class this table holds, matching what NewRowFromBuilder
        ''' returns.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrProductLevels)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base call comes first, so ordinary RowChanged subscribers are notified before
            ' the typed event is raised.
            MyBase.OnRowChanged(e)
            ' Checking the event's backing field skips building an event-args object when nobody
            ' has subscribed.
            If (Not (Me.ProductLevelsRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductLevelsRowChanged(Me, New clsDtProductLevelsRowChangeEventArgs(CType(e.Row,clsDrProductLevels), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Same pattern as OnRowChanged, but for the notification sent before the change is
            ' applied.
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductLevelsRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductLevelsRowChanging(Me, New clsDtProductLevelsRowChangeEventArgs(CType(e.Row,clsDrProductLevels), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Same pattern for deletion. The row is already marked deleted here, so reading its
            ' current values through the typed properties can fail.
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductLevelsRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductLevelsRowDeleted(Me, New clsDtProductLevelsRowChangeEventArgs(CType(e.Row,clsDrProductLevels), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductLevelsRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductLevelsRowDeleting(Me, New clsDtProductLevelsRowChangeEventArgs(CType(e.Row,clsDrProductLevels), e.Action))
            End If
        End Sub
        
        Public Sub RemoveProductLevelsRow(ByVal row As clsDrProductLevels)
            ' Removes the row from the collection outright rather than only marking it deleted, so
            ' no pending deletion remains in the table.
            Me.Rows.Remove(row)
        End Sub
        
        Public Delegate Sub ProductLevelsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductLevelsRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrProductLevels
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' The owning table, cast once at construction. Each property uses its column objects for
        ''' direct cell access.
        ''' </summary>
        Private m_dtProductLevels As clsDtProductLevels
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder comes from the table that is creating the row, so Table is already that
            ' clsDtProductLevels when the cast runs.
            Me.m_dtProductLevels = CType(Me.Table,clsDtProductLevels)
        End Sub
        
        Public Property fldProductLevelsDate() As Date
            Get
                ' Casting a DBNull cell to Date throws InvalidCastException. This column, like the
                ' product code, quantity and weight columns, offers no null check.
                Return CType(Me(Me.m_dtProductLevels.fldProductLevelsDateColumn),Date)
            End Get
            Set
                Me(Me.m_dtProductLevels.fldProductLevelsDateColumn) = value
            End Set
        End Property
        
        Public Property fldProductCode() As String
            Get
                Return CType(Me(Me.m_dtProductLevels.fldProductCodeColumn),String)
            End Get
            Set
                Me(Me.m_dtProductLevels.fldProductCodeColumn) = value
            End Set
        End Property
        
        Public Property fldProductLevelsQty() As Decimal
            Get
                Return CType(Me(Me.m_dtProductLevels.fldProductLevelsQtyColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtProductLevels.fldProductLevelsQtyColumn) = value
            End Set
        End Property
        
        Public Property fldProductLevelsWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtProductLevels.fldProductLevelsWeightColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtProductLevels.fldProductLevelsWeightColumn) = value
            End Set
        End Property
        
        Public Property fldProductValue() As Decimal
            Get
                Try 
                    ' Unlike the other properties, a null cell here surfaces as
                    ' StrongTypingException. Call IsfldProductValueNull first to avoid it.
                    Return CType(Me(Me.m_dtProductLevels.fldProductValueColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProductValue' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtProductLevels.fldProductValueColumn) = value
            End Set
        End Property
        
        Public Function IsfldProductValueNull() As Boolean
            ' Lets callers test for DBNull before reading fldProductValue.
            Return Me.IsNull(Me.m_dtProductLevels.fldProductValueColumn)
        End Function
        
        Public Sub SetfldProductValueNull()
            ' Assigning Nothing through the Decimal property stores 0, so this method is how the
            ' typed API clears the cell to DBNull.
            Me(Me.m_dtProductLevels.fldProductValueColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtProductLevelsRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Row and action are captured when the event is raised and are never changed afterwards.
        ''' </summary>
        Private eventRow As clsDrProductLevels
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As clsDrProductLevels, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrProductLevels
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
        
    End Class
    
End Class
