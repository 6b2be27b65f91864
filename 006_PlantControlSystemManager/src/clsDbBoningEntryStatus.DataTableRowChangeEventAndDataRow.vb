' Defines a typed table and row for a three-column status table: a Long ID, a String description
' and a Boolean active flag, none of which accept DBNull. The base DataTable builds every new row
' through NewRowFromBuilder, so each row is a clsDrBoningEntryStatus. Each row keeps a reference
' to its owning table and reads its values through that table's cached column objects, which
' InitVars rebinds after a Clone. The table's change and delete overrides wrap each base
' notification in clsDtBoningEntryStatusRowChangeEventArgs and raise the matching typed event.
Imports System.Math
Imports System.Data.SqlClient
Imports System.ComponentModel


Partial Friend NotInheritable Class clsDbBoningEntryStatus


    Partial Friend Class clsDtBoningEntryStatus
        Inherits TypedTableBase(Of clsDrBoningEntryStatus)


        Public Event BoningEntryStatusRowChanged As BoningEntryStatusRowChangeEventHandler

        Public Event BoningEntryStatusRowDeleting As BoningEntryStatusRowChangeEventHandler

        Public Event BoningEntryStatusRowDeleted As BoningEntryStatusRowChangeEventHandler

        ''' <summary>
        ''' Rows.Add accepts only a row created by this table, normally one from
        ''' NewBoningEntryStatusRow, and it fails if the row is already in a table.
        ''' </summary>
        Public Overloads Sub AddBoningEntryStatusRow(row As clsDrBoningEntryStatus)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddBoningEntryStatusRow( _
                    fldBoningEntryStatusID As Long, _
                    fldBoningEntryStatusDescription As String, _
                    fldBoningEntryStatusActive As Boolean) As clsDrBoningEntryStatus

            Dim rowclsDrBoningEntryStatus As clsDrBoningEntryStatus = CType(Me.NewRow(), clsDrBoningEntryStatus)
            ' ItemArray assigns values by position in the column order set up by InitClass, so (7,
            ' "Open", True) gives ID 7, description "Open" and Active True.
            Dim columnValuesArray() As Object = New Object() {fldBoningEntryStatusID, fldBoningEntryStatusDescription, fldBoningEntryStatusActive}
            rowclsDrBoningEntryStatus.ItemArray = columnValuesArray
            ' The row is attached immediately, so the not-null rules and any table events apply
            ' before the row is returned.
            Me.Rows.Add(rowclsDrBoningEntryStatus)
            Return rowclsDrBoningEntryStatus
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base Clone copies the structure through CreateInstance, so this cast succeeds,
            ' and InitVars then points the column fields at the clone's own columns rather than
            ' the source table's.
            Dim dtBoningEntryStatus As clsDtBoningEntryStatus = CType(MyBase.Clone, clsDtBoningEntryStatus)
            dtBoningEntryStatus.InitVars()
            Return dtBoningEntryStatus
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtBoningEntryStatus()
        End Function

        ''' <summary>
        ''' Looks up columns that already exist by name; unlike InitClass, it creates nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldBoningEntryStatusID = Columns(FieldNamefldBoningEntryStatusID)
            Me.m_dcfldBoningEntryStatusDescription = Columns(FieldNamefldBoningEntryStatusDescription)
            Me.m_dcfldBoningEntryStatusActive = Columns(FieldNamefldBoningEntryStatusActive)
        End Sub

        ''' <summary>
        ''' Builds the three columns in ID, description, active order, which is the order
        ''' AddBoningEntryStatusRow relies on; AllowDBNull False makes a Nothing description fail
        ''' when the row is added.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldBoningEntryStatusID = New DataColumn(FieldNamefldBoningEntryStatusID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcfldBoningEntryStatusID.AllowDBNull = False
            Columns.Add(Me.m_dcfldBoningEntryStatusID)
            Me.m_dcfldBoningEntryStatusDescription = New DataColumn(FieldNamefldBoningEntryStatusDescription, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldBoningEntryStatusDescription.AllowDBNull = False
            Columns.Add(Me.m_dcfldBoningEntryStatusDescription)
            Me.m_dcfldBoningEntryStatusActive = New DataColumn(FieldNamefldBoningEntryStatusActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldBoningEntryStatusActive.AllowDBNull = False
            Columns.Add(Me.m_dcfldBoningEntryStatusActive)
        End Sub

        ''' <summary>
        ''' The row is detached until it is passed to AddBoningEntryStatusRow.
        ''' </summary>
        Public Function NewBoningEntryStatusRow() As clsDrBoningEntryStatus
            Return CType(Me.NewRow, clsDrBoningEntryStatus)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New clsDrBoningEntryStatus(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrBoningEntryStatus)
        End Function

        ''' <summary>
        ''' The base handler runs first, so ordinary RowChanged listeners fire before the typed
        ''' event; the typed event is raised only when a handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (Me.BoningEntryStatusRowChangedEvent Is Nothing) Then
                RaiseEvent BoningEntryStatusRowChanged(Me, New clsDtBoningEntryStatusRowChangeEventArgs(CType(e.Row, clsDrBoningEntryStatus), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (Me.BoningEntryStatusRowChangingEvent Is Nothing) Then
                RaiseEvent BoningEntryStatusRowChanging(Me, New clsDtBoningEntryStatusRowChangeEventArgs(CType(e.Row, clsDrBoningEntryStatus), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (Me.BoningEntryStatusRowDeletedEvent Is Nothing) Then
                RaiseEvent BoningEntryStatusRowDeleted(Me, New clsDtBoningEntryStatusRowChangeEventArgs(CType(e.Row, clsDrBoningEntryStatus), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Deleting fires before the row is marked deleted, so handlers can still read its current
        ''' values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (Me.BoningEntryStatusRowDeletingEvent Is Nothing) Then
                RaiseEvent BoningEntryStatusRowDeleting(Me, New clsDtBoningEntryStatusRowChangeEventArgs(CType(e.Row, clsDrBoningEntryStatus), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table entirely, unlike Delete, which only marks it
        ''' for deletion.
        ''' </summary>
        Public Sub RemoveBoningEntryStatusRow(row As clsDrBoningEntryStatus)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub BoningEntryStatusRowChangeEventHandler(sender As Object, e As clsDtBoningEntryStatusRowChangeEventArgs)

    End Class

    Friend Class clsDrBoningEntryStatus
        Inherits DataRow

        Private m_dtBoningEntryStatus As clsDtBoningEntryStatus

        ''' <summary>
        ''' Rows are created only through the table's NewRowFromBuilder, so Me.Table is already the
        ''' typed table and can be cached for the property accessors.
        ''' </summary>
        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtBoningEntryStatus = CType(Me.Table, clsDtBoningEntryStatus)
        End Sub

        Public Property fldBoningEntryStatusID As Long
            Get
                ' Reading any of these properties on a deleted row throws, because its current
                ' version no longer exists.
                Return CType(Me(Me.m_dtBoningEntryStatus.fldBoningEntryStatusIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtBoningEntryStatus.fldBoningEntryStatusIDColumn) = value
            End Set
        End Property

        Public Property fldBoningEntryStatusDescription As String
            Get
                Return CType(Me(Me.m_dtBoningEntryStatus.fldBoningEntryStatusDescriptionColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtBoningEntryStatus.fldBoningEntryStatusDescriptionColumn) = value
            End Set
        End Property

        Public Property fldBoningEntryStatusActive As Boolean
            Get
                Return CType(Me(Me.m_dtBoningEntryStatus.fldBoningEntryStatusActiveColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtBoningEntryStatus.fldBoningEntryStatusActiveColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction from the base event, so handlers do not need to
    ''' cast e.Row themselves.
    ''' </summary>
    Friend Class clsDtBoningEntryStatusRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrBoningEntryStatus
        Private eventAction As DataRowAction

        Public Sub New(
        row As clsDrBoningEntryStatus,
        action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row As clsDrBoningEntryStatus
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
