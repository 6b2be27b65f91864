' Defines a strongly typed unit-of-measure table with three non-nullable columns (an Integer ID, a
' String description and a Boolean active flag), a row class whose properties read and write those
' columns through the table's cached column references, and an event-args class carrying a typed
' row and its action. The table overrides NewRowFromBuilder, so NewRow and both
' AddUnitOfMeasureRow overloads hand out typed rows. InitClass creates the columns when the table
' is first built, while InitVars only looks existing columns up by name, which is what cloned or
' deserialized copies need. The row-change and row-delete overrides let the base class finish its
' own handling first and then raise a typed event.
Partial Friend NotInheritable Class clsRalbetoDbUnitOfMeasure
  
  Partial Friend Class clsRalbetoDtUnitOfMeasure
    Inherits TypedTableBase(Of clsRalbetoDrUnitOfMeasure)
    
    Public Overloads Sub AddUnitOfMeasureRow(ByVal row As clsRalbetoDrUnitOfMeasure)
      Me.Rows.Add(row)
    End Sub
    
    Public Overloads Function AddUnitOfMeasureRow(ByVal UnitOfMeasureID As Integer, ByVal UnitOfMeasureDescription As String, ByVal UnitOfMeasureActive As Boolean) As clsRalbetoDrUnitOfMeasure
      ' The cast always succeeds because NewRow builds its row through NewRowFromBuilder below.
      Dim rowclsRalbetoDrUnitOfMeasure As clsRalbetoDrUnitOfMeasure = CType(Me.NewRow,clsRalbetoDrUnitOfMeasure)
      ' The values must follow the column order set in InitClass, so (3, "kg", True) gives ID 3,
      ' description "kg" and active True.
      Dim columnValuesArray() As Object = New Object() {UnitOfMeasureID, UnitOfMeasureDescription, UnitOfMeasureActive}
      rowclsRalbetoDrUnitOfMeasure.ItemArray = columnValuesArray
      Me.Rows.Add(rowclsRalbetoDrUnitOfMeasure)
      Return rowclsRalbetoDrUnitOfMeasure
    End Function
    
    Public Overrides Function Clone() As DataTable
      ' The base Clone copies the schema into an instance from CreateInstance, but the copy's
      ' cached column fields start empty, so InitVars binds them to the copied columns.
      Dim cln As clsRalbetoDtUnitOfMeasure = CType(MyBase.Clone,clsRalbetoDtUnitOfMeasure)
      cln.InitVars
      Return cln
    End Function
    
    Protected Overrides Function CreateInstance() As DataTable
      ' The base class calls this when it needs a new table, so clones come back as this typed
      ' class rather than a plain DataTable.
      Return New clsRalbetoDtUnitOfMeasure()
    End Function
    
    Friend Sub InitVars()
      ' A name with no matching column leaves the field Nothing, and the row properties then fail
      ' when they use it.
      Me.m_dcUnitOfMeasureID = MyBase.Columns(FieldNameUnitOfMeasureID)
      Me.m_dcUnitOfMeasureDescription = MyBase.Columns(FieldNameUnitOfMeasureDescription)
      Me.m_dcUnitOfMeasureActive = MyBase.Columns(FieldNameUnitOfMeasureActive)
    End Sub
    
    Private Sub InitClass()
      ' The order in which columns are added here fixes each value's position in ItemArray.
      Me.m_dcUnitOfMeasureID = New DataColumn(FieldNameUnitOfMeasureID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
      ' AllowDBNull is False on every column, so a row holding DBNull in any of them is rejected
      ' when it is added or committed.
      Me.m_dcUnitOfMeasureID.AllowDBNull = false
      MyBase.Columns.Add(Me.m_dcUnitOfMeasureID)
      Me.m_dcUnitOfMeasureDescription = New DataColumn(FieldNameUnitOfMeasureDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
      Me.m_dcUnitOfMeasureDescription.AllowDBNull = false
      MyBase.Columns.Add(Me.m_dcUnitOfMeasureDescription)
      Me.m_dcUnitOfMeasureActive = New DataColumn(FieldNameUnitOfMeasureActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
      Me.m_dcUnitOfMeasureActive.AllowDBNull = false
      MyBase.Columns.Add(Me.m_dcUnitOfMeasureActive)
    End Sub
    
    Public Function NewUnitOfMeasureRow() As clsRalbetoDrUnitOfMeasure
      Return CType(Me.NewRow,clsRalbetoDrUnitOfMeasure)
    End Function
    
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      ' This makes every row the table creates typed, which the casts in NewUnitOfMeasureRow and
      ' the event overrides depend on.
      Return New clsRalbetoDrUnitOfMeasure(builder)
    End Function
    
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(clsRalbetoDrUnitOfMeasure)
    End Function
    
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      ' Base handling runs first, so plain RowChanged handlers see the change before the typed
      ' event fires.
      MyBase.OnRowChanged(e)
      RaiseEvent UnitOfMeasureRowChanged(Me, New clsRalbetoDtUnitOfMeasureRowChangeEventArgs(CType(e.Row,clsRalbetoDrUnitOfMeasure), e.Action))
    End Sub
    
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      ' This fires before the change is applied, with the row cast to the typed class in the same
      ' way as RowChanged.
      MyBase.OnRowChanging(e)
      RaiseEvent UnitOfMeasureRowChanging(Me, New clsRalbetoDtUnitOfMeasureRowChangeEventArgs(CType(e.Row,clsRalbetoDrUnitOfMeasure), e.Action))
    End Sub
    
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      RaiseEvent UnitOfMeasureRowDeleted(Me, New clsRalbetoDtUnitOfMeasureRowChangeEventArgs(CType(e.Row,clsRalbetoDrUnitOfMeasure), e.Action))
    End Sub
    
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      RaiseEvent UnitOfMeasureRowDeleting(Me, New clsRalbetoDtUnitOfMeasureRowChangeEventArgs(CType(e.Row,clsRalbetoDrUnitOfMeasure), e.Action))
    End Sub
    
    Public Sub RemoveUnitOfMeasureRow(ByVal row As clsRalbetoDrUnitOfMeasure)
      ' Rows.Remove takes the row out at once instead of marking it Deleted, so no pending delete
      ' is left behind.
      Me.Rows.Remove(row)
    End Sub
    
    Public Delegate Sub UnitOfMeasureRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtUnitOfMeasureRowChangeEventArgs)
    
  End Class
  
  '''<summary>
  '''Represents strongly typed DataRow class.
  '''</summary>
  Friend Class clsRalbetoDrUnitOfMeasure
    Inherits DataRow
    
    ''' <summary>
    ''' The owning table is stored once at construction so each property can reach its column
    ''' objects.
    ''' </summary>
    Private m_dtUnitOfMeasure As clsRalbetoDtUnitOfMeasure
    
    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      ' The builder has already attached the row to its table, so Me.Table is the typed table that
      ' created it.
      Me.m_dtUnitOfMeasure = CType(Me.Table,clsRalbetoDtUnitOfMeasure)
    End Sub
    
    Public Property UnitOfMeasureID() As Integer
      Get
        ' Reading a value that is DBNull fails at this cast, for example on a new row before its
        ' ID is set.
        Return CType(Me(Me.m_dtUnitOfMeasure.UnitOfMeasureIDColumn),Integer)
      End Get
      Set
        ' The column checks the value's type, and when the row is in a table the change raises the
        ' row-change events.
        Me(Me.m_dtUnitOfMeasure.UnitOfMeasureIDColumn) = value
      End Set
    End Property
    
    Public Property UnitOfMeasureDescription() As String
      Get
        Return CType(Me(Me.m_dtUnitOfMeasure.UnitOfMeasureDescriptionColumn),String)
      End Get
      Set
        Me(Me.m_dtUnitOfMeasure.UnitOfMeasureDescriptionColumn) = value
      End Set
    End Property
    
    Public Property UnitOfMeasureActive() As Boolean
      Get
        Return CType(Me(Me.m_dtUnitOfMeasure.UnitOfMeasureActiveColumn),Boolean)
      End Get
      Set
        Me(Me.m_dtUnitOfMeasure.UnitOfMeasureActiveColumn) = value
      End Set
    End Property
    
  End Class
  
  '''<summary>
  '''Row event argument class
  '''</summary>
  Friend Class clsRalbetoDtUnitOfMeasureRowChangeEventArgs
    Inherits EventArgs
    
    Private eventRow As clsRalbetoDrUnitOfMeasure
    
    Private eventAction As DataRowAction
    
    ''' <summary>
    ''' Row and action are fixed at construction, and the properties below only expose them.
    ''' </summary>
    Public Sub New(ByVal row As clsRalbetoDrUnitOfMeasure, ByVal action As DataRowAction)
      MyBase.New
      Me.eventRow = row
      Me.eventAction = action
    End Sub
    
    Public ReadOnly Property Row() As clsRalbetoDrUnitOfMeasure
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
