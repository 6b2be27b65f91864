Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the Size table. It holds one clsDtSize named "Size", which the
''' GetDataSet methods of clsDbSize fill by that name.
''' </summary>
Friend Class clsDsSize
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Holds the table that the Size property returns; InitClass sets it and InitVars re-reads it
    ''' from Tables by name.
    ''' </summary>
    Private dtSize As clsDbSize.clsDtSize

    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        ' One handler serves both the Tables and the Relations collection. It is attached after
        ' InitClass, so the table added there is not reported to it.
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub

    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [Size]() As clsDbSize.clsDtSize
        Get
            ' Returns the field, not a lookup. Once the Size table is removed from Tables,
            ' SchemaChanged leaves this Nothing, so callers must check for it.
            Return Me.dtSize
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsSize = CType(MyBase.Clone,clsDsSize)
        ' The base Clone returns a new instance of this class with the schema copied. InitVars
        ' points the field at the table in that copy's own Tables collection.
        cln.InitVars
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtSize = CType(MyBase.Tables("Size"),clsDbSize.clsDtSize)
        If (Not (Me.dtSize) Is Nothing) Then
            Me.dtSize.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "Size"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Size.xsd"
        Me.EnforceConstraints = true
        Me.dtSize = New clsDbSize.clsDtSize()
        MyBase.Tables.Add(Me.dtSize)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Add and Refresh actions are ignored; any removal, of a table or of a relation, makes
        ' InitVars look the table up again.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
