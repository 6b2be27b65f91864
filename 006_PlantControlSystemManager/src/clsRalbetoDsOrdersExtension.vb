Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the OrdersExtension table. It holds one clsRalbetoDtOrdersExtension named "OrdersExtension", which the
''' GetDataSet methods of clsRalbetoDbOrdersExtension fill by that name.
''' </summary>
Friend Class clsRalbetoDsOrdersExtension
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed OrdersExtension table kept for the property; InitVars refreshes it by name, leaving
    ''' Nothing when the table is absent.
    ''' </summary>
    Private dtOrdersExtension As clsRalbetoDbOrdersExtension.clsRalbetoDtOrdersExtension

    ''' <summary>
    ''' BeginInit/EndInit bracket the schema build, and SchemaChanged is attached to tables and
    ''' relations only after the table was added.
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
    ''' Returns the cached field, which is current only as of the most recent InitVars.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [OrdersExtension]() As clsRalbetoDbOrdersExtension.clsRalbetoDtOrdersExtension
        Get
            Return Me.dtOrdersExtension
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The base clone copies schema and tables, and InitVars then binds the clone's field to the
    ''' clone's own table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsRalbetoDsOrdersExtension = CType(MyBase.Clone,clsRalbetoDsOrdersExtension)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' When no OrdersExtension table is present the field is set to Nothing and the table's
    ''' InitVars is not called.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtOrdersExtension = CType(MyBase.Tables("OrdersExtension"),clsRalbetoDbOrdersExtension.clsRalbetoDtOrdersExtension)
        If (Not (Me.dtOrdersExtension) Is Nothing) Then
            Me.dtOrdersExtension.InitVars
        End If
    End Sub

    ''' <summary>
    ''' Gives the set its XML name and namespace, makes constraint violations throw, and adds the
    ''' single typed table InitVars looks up.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "OrdersExtension"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/OrdersExtension.xsd"
        Me.EnforceConstraints = true
        Me.dtOrdersExtension = New clsRalbetoDbOrdersExtension.clsRalbetoDtOrdersExtension()
        MyBase.Tables.Add(Me.dtOrdersExtension)
    End Sub

    ''' <summary>
    ''' Rebinds the cached reference after a table or relation is removed; additions pass through
    ''' unhandled.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
