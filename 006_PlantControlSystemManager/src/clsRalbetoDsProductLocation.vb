Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the ProductLocation table. It holds one clsRalbetoDtProductLocation named "ProductLocation", which the
''' GetDataSet methods of clsRalbetoDbProductLocation fill by that name.
''' </summary>
Friend Class clsRalbetoDsProductLocation
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached ProductLocation table behind the property; InitVars reloads it by name and leaves
    ''' Nothing if the table is gone.
    ''' </summary>
    Private dtProductLocation As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation

    ''' <summary>
    ''' The schema is built inside BeginInit/EndInit, with SchemaChanged hooked to tables and
    ''' relations once the table is in place.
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
    ''' Hands back the cached field rather than looking the table up again.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [ProductLocation]() As clsRalbetoDbProductLocation.clsRalbetoDtProductLocation
        Get
            Return Me.dtProductLocation
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The clone gets its tables from the base, so InitVars must rebind its field to its own
    ''' ProductLocation table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsRalbetoDsProductLocation = CType(MyBase.Clone,clsRalbetoDsProductLocation)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' A missing ProductLocation table sets the field to Nothing and skips the table's own
    ''' InitVars.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtProductLocation = CType(MyBase.Tables("ProductLocation"),clsRalbetoDbProductLocation.clsRalbetoDtProductLocation)
        If (Not (Me.dtProductLocation) Is Nothing) Then
            Me.dtProductLocation.InitVars
        End If
    End Sub

    ''' <summary>
    ''' Sets the XML name and namespace, turns on constraint checks so violations throw, and adds
    ''' the one typed table that InitVars expects by name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "ProductLocation"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductLocation.xsd"
        Me.EnforceConstraints = true
        Me.dtProductLocation = New clsRalbetoDbProductLocation.clsRalbetoDtProductLocation()
        MyBase.Tables.Add(Me.dtProductLocation)
    End Sub

    ''' <summary>
    ''' Only removals of tables or relations trigger a rebind of the cached table; other actions are
    ''' ignored.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
