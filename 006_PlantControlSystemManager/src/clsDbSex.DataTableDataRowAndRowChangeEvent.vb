' Defines the typed table, row and event-argument classes nested in clsDbSex for a three-column
' table holding a code, a description and an active flag. clsDtSex builds its columns and hands
' out clsDrSex rows through NewRowFromBuilder. It also re-raises the base DataTable row events as
' typed events, using clsDtSexRowChangeEventArgs to wrap the typed row and its action. Each
' clsDrSex caches its owning clsDtSex when it is built and reads and writes values through that
' table's column objects. Those column fields must therefore be set, by InitClass or InitVars,
' before any row property is used.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.ComponentModel

Partial Friend NotInheritable Class clsDbSex

#Region " Typed DataTable for Table Sex "

    Partial Friend Class clsDtSex
        Inherits TypedTableBase(Of clsDrSex)

        ''' <summary>
        ''' These typed events are raised by the On... overrides below, only after the base handlers
        ''' have run and only when at least one handler is attached.
        ''' </summary>
        Public Event SexRowChanged As SexRowChangeEventHandler
        Public Event SexRowDeleted As SexRowChangeEventHandler
        Public Event SexRowDeleting As SexRowChangeEventHandler

        Public Overloads Sub AddSexRow(ByVal row As clsDrSex)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are assigned by position through ItemArray, so the argument order must match the
        ''' order in which InitClass adds columns. For example, AddSexRow("A", "Desc", True) fills
        ''' the code, description and active columns in that order, and Rows.Add then raises the
        ''' changing and changed events.
        ''' </summary>
        Public Overloads Function AddSexRow(ByVal fldSexCode As String, ByVal fldSexDescription As String, ByVal fldSexActive As Boolean) As clsDrSex
            Dim rowSexRow As clsDrSex = CType(Me.NewRow, clsDrSex)
            Dim columnValuesArray() As Object = New Object() {fldSexCode, fldSexDescription, fldSexActive}
            rowSexRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSexRow)
            Return rowSexRow
        End Function

        ''' <summary>
        ''' The base clone copies the structure, but the cached column fields would still point at
        ''' the source table's columns. InitVars therefore rebinds them by name to the copy's own
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dtTemp As clsDtSex = CType(MyBase.Clone, clsDtSex)
            dtTemp.InitVars()
            Return dtTemp
        End Function

        ''' <summary>
        ''' Lets the base DataTable create an instance of this typed class, instead of a plain
        ''' DataTable, when it clones or copies.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtSex()
        End Function

        ''' <summary>
        ''' Looks up each cached column field by name. A name missing from Columns leaves that field
        ''' Nothing, and typed row access through that column then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldSexCode = MyBase.Columns(clsDbSex.FieldNamefldSexCode)
            Me.m_dcfldSexDescription = MyBase.Columns(clsDbSex.FieldNamefldSexDescription)
            Me.m_dcfldSexActive = MyBase.Columns(clsDbSex.FieldNamefldSexActive)
        End Sub

        ''' <summary>
        ''' All three columns are created as non-nullable, so a row that still holds DBNull in any
        ''' of them is rejected when it is added. The order of the Add calls here fixes the
        ''' ItemArray order that AddSexRow relies on.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldSexCode = New DataColumn(clsDbSex.FieldNamefldSexCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSexCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSexCode)
            Me.m_dcfldSexDescription = New DataColumn(clsDbSex.FieldNamefldSexDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSexDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSexDescription)
            Me.m_dcfldSexActive = New DataColumn(clsDbSex.FieldNamefldSexActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSexActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSexActive)
        End Sub

        ''' <summary>
        ''' A row built here is detached until it is passed to AddSexRow.
        ''' </summary>
        Public Function NewSexRow() As clsDrSex
            Return CType(Me.NewRow, clsDrSex)
        End Function

        ''' <summary>
        ''' NewRow calls this method, which is why the casts to clsDrSex in NewSexRow and AddSexRow
        ''' succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrSex(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrSex)
        End Function

        ''' <summary>
        ''' The typed event carries the same row, cast to clsDrSex, and the same action as the base
        ''' event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (Me.SexRowChangedEvent Is Nothing) Then
                RaiseEvent SexRowChanged(Me, New clsDtSexRowChangeEventArgs(CType(e.Row, clsDrSex), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (Me.SexRowChangingEvent Is Nothing) Then
                RaiseEvent SexRowChanging(Me, New clsDtSexRowChangeEventArgs(CType(e.Row, clsDrSex), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (Me.SexRowDeletedEvent Is Nothing) Then
                RaiseEvent SexRowDeleted(Me, New clsDtSexRowChangeEventArgs(CType(e.Row, clsDrSex), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (Me.SexRowDeletingEvent Is Nothing) Then
                RaiseEvent SexRowDeleting(Me, New clsDtSexRowChangeEventArgs(CType(e.Row, clsDrSex), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection outright, so it is not left in the
        ''' Deleted state for a later update.
        ''' </summary>
        Public Sub RemoveSexRow(ByVal row As clsDrSex)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub SexRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSex.clsDtSexRowChangeEventArgs)

    End Class

#End Region

#Region " Typed DataRow for Table Sex "

    Friend Class clsDrSex
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor; every property below reads its column objects through this
        ''' field.
        ''' </summary>
        Private m_dtSex As clsDtSex

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSex = CType(Me.Table, clsDtSex)
        End Sub

        Public Property fldSexCode() As String
            Get
                ' The cast expects a stored string; a DBNull value here would make the cast throw.
                Return CType(Me(Me.m_dtSex.fldSexCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtSex.fldSexCodeColumn) = Value
            End Set
        End Property

        Public Property fldSexDescription() As String
            Get
                Return CType(Me(Me.m_dtSex.fldSexDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtSex.fldSexDescriptionColumn) = Value
            End Set
        End Property

        Public Property fldSexActive() As Boolean
            Get
                Return CType(Me(Me.m_dtSex.fldSexActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtSex.fldSexActiveColumn) = Value
            End Set
        End Property

    End Class

#End Region

#Region " Typed DataRowChangeEvent "

    ''' <summary>
    ''' Carries the row and the action passed to the typed events and is built in the On...
    ''' overrides; both values are fixed at construction.
    ''' </summary>
    Friend Class clsDtSexRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrSex
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrSex, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrSex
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

#End Region

End Class
