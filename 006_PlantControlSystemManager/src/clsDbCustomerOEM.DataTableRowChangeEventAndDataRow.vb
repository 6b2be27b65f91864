' Defines the typed table, row and event-argument classes for a three-column customer OEM table
' holding a Long ID, a String description and a Boolean active flag, none of which accepts DBNull.
' The table builds its columns in InitClass and rebinds its cached column references by name in
' InitVars after cloning. It produces clsDrCustomerOEM rows through NewRowFromBuilder, so NewRow,
' NewCustomerOEMRow and AddCustomerOEMRow all yield the typed row. Each row caches its owning
' table and reads and writes its values through that table's column accessors. The base row change
' and delete notifications are re-raised as typed events, but only when a handler is attached.
Partial Friend NotInheritable Class clsDbCustomerOEM
    'PARTIAL class so that it can be split between part 1 (structure) and part 2 (methods).
    Partial Friend Class clsDtCustomerOEM
        Inherits TypedTableBase(Of clsDrCustomerOEM)

        ''' <summary>
        ''' Rows.Add throws if the row already belongs to this or another table, so pass a row from
        ''' NewCustomerOEMRow that has not yet been added.
        ''' </summary>
        Public Overloads Sub AddCustomerOEMRow(ByVal row As clsDrCustomerOEM)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddCustomerOEMRow(ByVal fldCustomerOEMID As Long, ByVal fldCustomerOEMDescription As String, ByVal fldCustomerOEMActive As Boolean) As clsDrCustomerOEM
            ' NewRow goes through NewRowFromBuilder, so this cast to the typed row always
            ' succeeds.
            Dim rowclsDrCustomerOEM As clsDrCustomerOEM = CType(Me.NewRow, clsDrCustomerOEM)
            ' The order must match the column order set in InitClass: ID, description, active. For
            ' example, (5, "Acme", True) puts 5 in column 0, "Acme" in column 1 and True in column
            ' 2.
            Dim columnValuesArray() As Object = New Object() {fldCustomerOEMID, fldCustomerOEMDescription, fldCustomerOEMActive}
            rowclsDrCustomerOEM.ItemArray = columnValuesArray
            ' Adding the row raises RowChanging and RowChanged with the Add action, which reach
            ' the typed events through the overrides below.
            Me.Rows.Add(rowclsDrCustomerOEM)
            Return rowclsDrCustomerOEM
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base clone copies the structure, but the cached column fields on the copy are
            ' not bound to its own columns yet.
            Dim cln As clsDtCustomerOEM = CType(MyBase.Clone, clsDtCustomerOEM)
            ' Without this step, the copy's typed accessors would not point at the copy's own
            ' columns.
            cln.InitVars()
            Return cln
        End Function

        'Creates a new table with no structure / data.
        Protected Overrides Function CreateInstance() As DataTable
            ' The base Clone uses this to create an instance of the typed class rather than a
            ' plain DataTable.
            Return New clsDtCustomerOEM
        End Function

        ''' <summary>
        ''' Reconnects all the columns in the compile code.
        ''' </summary>
        Friend Sub InitVars()
            ' Columns.Item returns Nothing for a missing name, so a table without a column of this
            ' name leaves the field as Nothing rather than throwing.
            m_dcfldCustomerOEMID = Me.Columns.Item(FieldNamefldCustomerOEMID)
            m_dcfldCustomerOEMDescription = Me.Columns.Item(FieldNamefldCustomerOEMDescription)
            m_dcfldCustomerOEMActive = Me.Columns.Item(FieldNamefldCustomerOEMActive)
        End Sub

        ''' <summary>
        ''' Establishes the structure of the table, including all columns and constraints.
        ''' </summary>
        Private Sub InitClass()
            ' Columns are added in the order ID, description, active, and AddCustomerOEMRow's
            ' value array depends on that order.
            m_dcfldCustomerOEMID = New DataColumn(FieldNamefldCustomerOEMID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' Because AllowDBNull is False, a row cannot be added or updated while this column
            ' still holds DBNull.
            m_dcfldCustomerOEMID.AllowDBNull = False
            Me.Columns.Add(m_dcfldCustomerOEMID)
            m_dcfldCustomerOEMDescription = New DataColumn(FieldNamefldCustomerOEMDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldCustomerOEMDescription.AllowDBNull = False
            Me.Columns.Add(m_dcfldCustomerOEMDescription)
            m_dcfldCustomerOEMActive = New DataColumn(FieldNamefldCustomerOEMActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldCustomerOEMActive.AllowDBNull = False
            Me.Columns.Add(m_dcfldCustomerOEMActive)
        End Sub

        Public Function NewCustomerOEMRow() As clsDrCustomerOEM
            Return CType(Me.NewRow, clsDrCustomerOEM)
        End Function

        'Creates a new clsDrCustomerOEM object.
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As DataRow
            ' The base NewRow calls this method, which is how every row in this table becomes a
            ' clsDrCustomerOEM.
            Return New clsDrCustomerOEM(builder)
        End Function

        'Get the row type of this table.
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrCustomerOEM)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base method is called first, so the untyped RowChanged handlers run before the
            ' typed event.
            MyBase.OnRowChanged(e)
            ' The hidden event field is Nothing when no handler is attached, so the event
            ' arguments are only allocated when someone is listening.
            If (Not (Me.CustomerOEMRowChangedEvent) Is Nothing) Then
                RaiseEvent CustomerOEMRowChanged(Me, New clsDtCustomerOEMRowChangeEventArgs(CType(e.Row, clsDrCustomerOEM), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CustomerOEMRowChangingEvent) Is Nothing) Then
                RaiseEvent CustomerOEMRowChanging(Me, New clsDtCustomerOEMRowChangeEventArgs(CType(e.Row, clsDrCustomerOEM), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CustomerOEMRowDeletedEvent) Is Nothing) Then
                RaiseEvent CustomerOEMRowDeleted(Me, New clsDtCustomerOEMRowChangeEventArgs(CType(e.Row, clsDrCustomerOEM), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CustomerOEMRowDeletingEvent) Is Nothing) Then
                RaiseEvent CustomerOEMRowDeleting(Me, New clsDtCustomerOEMRowChangeEventArgs(CType(e.Row, clsDrCustomerOEM), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row straight away, so no pending deletion remains to be sent to
        ''' a data source.
        ''' </summary>
        Public Sub RemoveCustomerOEMRow(ByVal row As clsDrCustomerOEM)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' This is the signature that handlers of the typed row events must match.
        ''' </summary>
        Public Delegate Sub CustomerOEMRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtCustomerOEMRowChangeEventArgs)

    End Class
    'End of clsDtCustomerOEM

    Friend Class clsDrCustomerOEM
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor so that each property access avoids casting Me.Table again.
        ''' </summary>
        Private m_dtCustomerOEM As clsDtCustomerOEM

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table, so Me.Table is available
            ' here.
            m_dtCustomerOEM = CType(Me.Table, clsDtCustomerOEM)
        End Sub

        Public Property fldCustomerOEMID() As Long
            Get
                ' On a new row whose ID has not been assigned, the value is still DBNull and this
                ' cast throws.
                Return CType(Me(m_dtCustomerOEM.fldCustomerOEMIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                ' Writing through the indexer runs the usual column-change events and the
                ' AllowDBNull check.
                Me(m_dtCustomerOEM.fldCustomerOEMIDColumn) = value
            End Set
        End Property

        Public Property fldCustomerOEMDescription() As String
            Get
                Return CType(Me(m_dtCustomerOEM.fldCustomerOEMDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtCustomerOEM.fldCustomerOEMDescriptionColumn) = value
            End Set
        End Property

        Public Property fldCustomerOEMActive() As Boolean
            Get
                Return CType(Me(m_dtCustomerOEM.fldCustomerOEMActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtCustomerOEM.fldCustomerOEMActiveColumn) = value
            End Set
        End Property
    End Class
    'End of clsDrCustomerOEM

    Friend Class clsDtCustomerOEMRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The row and action are fixed at construction, so handlers get a read-only snapshot of
        ''' the notification.
        ''' </summary>
        Private eventRow As clsDrCustomerOEM

        ''' <summary>
        ''' This holds the DataRowAction taken from the base event, such as Add, Change or Delete.
        ''' </summary>
        Private eventAction As System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrCustomerOEM, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrCustomerOEM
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
    'End of clsDtCustomerOEMRowChangeEventArgs

End Class
