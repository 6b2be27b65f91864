Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the OrderDetails table. It holds one clsDtOrderDetails named "OrderDetails", which the
''' GetDataSet methods of clsDbOrderDetails fill by that name.
''' </summary>
Friend Class clsDsOrderDetails
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed table that InitVars keeps in step with Tables; it becomes Nothing if
    ''' "OrderDetails" is removed.
    ''' </summary>
    Private dtOrderDetails As clsDbOrderDetails.clsDtOrderDetails

    ''' <summary>
    ''' The schema is set up between BeginInit and EndInit, and SchemaChanged is attached to both
    ''' collections only after the table exists.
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
    ''' Returns the cached field rather than looking up Tables each time.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [OrderDetails]() As clsDbOrderDetails.clsDtOrderDetails
        Get
            Return Me.dtOrderDetails
        End Get
    End Property

    ''' <summary>
    ''' Override the base DataSet calls to rebuild the schema; it runs InitClass again without the
    ''' SchemaChanged hookup.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The base fills a fresh instance with copied tables; InitVars then binds the clone's field
    ''' and the table's column fields to them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsOrderDetails = CType(MyBase.Clone,clsDsOrderDetails)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' Finds "OrderDetails" by name; on a miss the field becomes Nothing and the table's InitVars
    ''' is skipped.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtOrderDetails = CType(MyBase.Tables("OrderDetails"),clsDbOrderDetails.clsDtOrderDetails)
        If (Not (Me.dtOrderDetails) Is Nothing) Then
            Me.dtOrderDetails.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "OrderDetails"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/OrderDetails.xsd"
        ' Constraint enforcement makes any added or merged row that violates a table constraint
        ' throw ConstraintException.
        Me.EnforceConstraints = true
        Me.dtOrderDetails = New clsDbOrderDetails.clsDtOrderDetails()
        MyBase.Tables.Add(Me.dtOrderDetails)
    End Sub

    ''' <summary>
    ''' Only Remove actions rebind; an added table is not picked up here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
