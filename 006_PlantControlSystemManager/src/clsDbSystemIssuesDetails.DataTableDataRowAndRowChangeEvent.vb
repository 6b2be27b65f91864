' Defines a typed table of issue-detail entries, a typed row class and an event-args class, all
' nested in the enclosing class. Each row holds a Long issue ID, a Date and a String comment, and
' none of the three columns accepts null. InitClass builds the columns, while InitVars only
' re-reads them by name for a table whose columns already exist, such as a clone. Rows created
' through NewRow pass through NewRowFromBuilder, so each one is the typed row and caches its
' owning table. The row-change overrides run the base handler first, then raise typed events that
' carry the same row and action.
Partial Friend NotInheritable Class clsDbSystemIssuesDetails
    
    Partial Friend Class clsDtSystemIssuesDetails
        Inherits Global.System.Data.TypedTableBase(Of clsDrSystemIssuesDetails)
        
        Public Overloads Sub AddSystemIssuesDetailsRow(ByVal row As clsDrSystemIssuesDetails)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' The values are assigned through ItemArray by position, so their order must stay ID,
        ''' date, comments, which is the column order InitClass creates.
        ''' </summary>
        Public Overloads Function AddSystemIssuesDetailsRow(ByVal fldSystemIssuesID As Long, ByVal fldSystemIssuesDetailsDate As Date, ByVal fldSystemIssuesDetailsComments As String) As clsDrSystemIssuesDetails
            Dim rowclsDrSystemIssuesDetails As clsDrSystemIssuesDetails = CType(Me.NewRow,clsDrSystemIssuesDetails)
            Dim columnValuesArray() As Object = New Object() {fldSystemIssuesID, fldSystemIssuesDetailsDate, fldSystemIssuesDetailsComments}
            rowclsDrSystemIssuesDetails.ItemArray = columnValuesArray
            ' Adding the row attaches it to the table, and that raises the changing and changed
            ' events overridden below.
            Me.Rows.Add(rowclsDrSystemIssuesDetails)
            Return rowclsDrSystemIssuesDetails
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The base Clone builds the copy through CreateInstance and copies the schema, but the
            ' cached column fields on the copy are still empty, so InitVars fills them by name.
            Dim cln As clsDtSystemIssuesDetails = CType(MyBase.Clone,clsDtSystemIssuesDetails)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' The base table calls this whenever it needs a new instance, so clones stay this
            ' typed class rather than a plain DataTable.
            Return New clsDtSystemIssuesDetails()
        End Function
        
        Friend Sub InitVars()
            ' A column lookup by name returns Nothing when no column of that name exists, so a
            ' missing column leaves its field as Nothing instead of failing here.
            Me.m_dcfldSystemIssuesID = MyBase.Columns(FieldNamefldSystemIssuesID)
            Me.m_dcfldSystemIssuesDetailsDate = MyBase.Columns(FieldNamefldSystemIssuesDetailsDate)
            Me.m_dcfldSystemIssuesDetailsComments = MyBase.Columns(FieldNamefldSystemIssuesDetailsComments)
        End Sub
        
        Private Sub InitClass()
            ' Each column maps to an XML element and disallows DBNull, so adding a row that leaves
            ' any of the three unset throws.
            Me.m_dcfldSystemIssuesID = New Global.System.Data.DataColumn(FieldNamefldSystemIssuesID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesID)
            Me.m_dcfldSystemIssuesDetailsDate = New Global.System.Data.DataColumn(FieldNamefldSystemIssuesDetailsDate, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesDetailsDate.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesDetailsDate)
            Me.m_dcfldSystemIssuesDetailsComments = New Global.System.Data.DataColumn(FieldNamefldSystemIssuesDetailsComments, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesDetailsComments.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesDetailsComments)
        End Sub
        
        Public Function NewSystemIssuesDetailsRow() As clsDrSystemIssuesDetails
            ' The cast cannot fail because NewRow builds the row through NewRowFromBuilder; the
            ' row stays detached until it is added.
            Return CType(Me.NewRow,clsDrSystemIssuesDetails)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrSystemIssuesDetails(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrSystemIssuesDetails)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The cast holds because every row in this table is created by NewRowFromBuilder.
            RaiseEvent SystemIssuesDetailsRowChanged(Me, New clsDtSystemIssuesDetailsRowChangeEventArgs(CType(e.Row,clsDrSystemIssuesDetails), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent SystemIssuesDetailsRowChanging(Me, New clsDtSystemIssuesDetailsRowChangeEventArgs(CType(e.Row,clsDrSystemIssuesDetails), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent SystemIssuesDetailsRowDeleted(Me, New clsDtSystemIssuesDetailsRowChangeEventArgs(CType(e.Row,clsDrSystemIssuesDetails), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent SystemIssuesDetailsRowDeleting(Me, New clsDtSystemIssuesDetailsRowChangeEventArgs(CType(e.Row,clsDrSystemIssuesDetails), e.Action))
        End Sub
        
        Public Sub RemoveSystemIssuesDetailsRow(ByVal row As clsDrSystemIssuesDetails)
            ' Remove detaches the row at once, without leaving it in a Deleted state for a later
            ' update.
            Me.Rows.Remove(row)
        End Sub
        
        Public Delegate Sub SystemIssuesDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtSystemIssuesDetailsRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrSystemIssuesDetails
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' This is set once in the constructor, so the property accessors reach the column objects
        ''' without looking them up by name.
        ''' </summary>
        Private m_dtSystemIssuesDetails As clsDtSystemIssuesDetails
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSystemIssuesDetails = CType(Me.Table,clsDtSystemIssuesDetails)
        End Sub
        
        Public Property fldSystemIssuesID() As Long
            Get
                ' A detached row that was never filled holds DBNull here, so this CType throws
                ' InvalidCastException; the same applies to the other two getters.
                Return CType(Me(Me.m_dtSystemIssuesDetails.fldSystemIssuesIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtSystemIssuesDetails.fldSystemIssuesIDColumn) = value
            End Set
        End Property
        
        Public Property fldSystemIssuesDetailsDate() As Date
            Get
                Return CType(Me(Me.m_dtSystemIssuesDetails.fldSystemIssuesDetailsDateColumn),Date)
            End Get
            Set
                Me(Me.m_dtSystemIssuesDetails.fldSystemIssuesDetailsDateColumn) = value
            End Set
        End Property
        
        Public Property fldSystemIssuesDetailsComments() As String
            Get
                Return CType(Me(Me.m_dtSystemIssuesDetails.fldSystemIssuesDetailsCommentsColumn),String)
            End Get
            Set
                Me(Me.m_dtSystemIssuesDetails.fldSystemIssuesDetailsCommentsColumn) = value
            End Set
        End Property
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtSystemIssuesDetailsRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        Private eventRow As clsDrSystemIssuesDetails
        
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' The row and action are captured once, and the object exposes them only through read-only
        ''' properties.
        ''' </summary>
        Public Sub New(ByVal row As clsDrSystemIssuesDetails, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrSystemIssuesDetails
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
