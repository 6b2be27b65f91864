Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the KnockingBox table. It holds one clsDtKnockingBox named "KnockingBox", which the
''' GetDataSet methods of clsDbKnockingBox fill by that name.
''' </summary>
Friend Class clsDsKnockingBox
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed table; InitVars keeps it in step with Tables after cloning or removal, and it
    ''' is Nothing when no such table exists.
    ''' </summary>
    Private dtKnockingBox As clsDbKnockingBox.clsDtKnockingBox

    ''' <summary>
    ''' InitClass runs inside BeginInit and EndInit. The SchemaChanged handler is attached
    ''' afterwards to both collections, so it watches only later changes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub

    ''' <summary>
    ''' Returns the cached field, not a lookup by name, so its value depends on the last InitClass
    ''' or InitVars call.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [KnockingBox]() As clsDbKnockingBox.clsDtKnockingBox
        Get
            Return Me.dtKnockingBox
        End Get
    End Property

    ''' <summary>
    ''' Override the base DataSet calls to rebuild the schema; it runs InitClass without attaching
    ''' the SchemaChanged handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' After the base copies the tables into a new instance, InitVars rebinds the clone's cached
    ''' field and its column fields to the copied table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsKnockingBox = CType(MyBase.Clone,clsDsKnockingBox)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' Looks up "KnockingBox" in Tables; when it is missing the field is left Nothing and the
    ''' table's InitVars is skipped.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtKnockingBox = CType(MyBase.Tables("KnockingBox"),clsDbKnockingBox.clsDtKnockingBox)
        If (Not (Me.dtKnockingBox) Is Nothing) Then
            Me.dtKnockingBox.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "KnockingBox"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/KnockingBox.xsd"
        ' Enforced constraints mean that adding or merging rows that violate them throws
        ' ConstraintException.
        Me.EnforceConstraints = true
        Me.dtKnockingBox = New clsDbKnockingBox.clsDtKnockingBox()
        MyBase.Tables.Add(Me.dtKnockingBox)
    End Sub

    ''' <summary>
    ''' Only Remove actions trigger a rebind, and removing the table leaves the cached field
    ''' Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
