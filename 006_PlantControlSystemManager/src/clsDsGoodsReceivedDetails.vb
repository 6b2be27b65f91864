Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the GoodsReceivedDetails table. It holds one clsDtGoodsReceivedDetails named "GoodsReceivedDetails", which the
''' GetDataSet methods of clsDbGoodsReceivedDetails fill by that name.
''' </summary>
Friend Class clsDsGoodsReceivedDetails
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached reference to the table in Tables. InitVars refreshes it after a clone or removal, and
    ''' it is Nothing once the table is gone.
    ''' </summary>
    Private dtGoodsReceivedDetails As clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails

    ''' <summary>
    ''' BeginInit and EndInit bracket the schema setup. The SchemaChanged handler is attached only
    ''' after InitClass has added the table, and on both Tables and Relations.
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
    ''' Returns the cached field rather than looking the table up, so it reflects the last InitVars
    ''' or InitClass call.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [GoodsReceivedDetails]() As clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails
        Get
            Return Me.dtGoodsReceivedDetails
        End Get
    End Property

    ''' <summary>
    ''' The base DataSet calls this override to rebuild the schema. It repeats InitClass but
    ''' attaches no SchemaChanged handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The base clone copies the tables into a new instance of this class. InitVars then rebinds
    ''' the cached field and the table's column fields to those copies before the clone is returned.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsGoodsReceivedDetails = CType(MyBase.Clone,clsDsGoodsReceivedDetails)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' Finds the table by the name "GoodsReceivedDetails". If none exists the field becomes Nothing
    ''' and no column binding is attempted; otherwise the table rebinds its column fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtGoodsReceivedDetails = CType(MyBase.Tables("GoodsReceivedDetails"),clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails)
        If (Not (Me.dtGoodsReceivedDetails) Is Nothing) Then
            Me.dtGoodsReceivedDetails.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "GoodsReceivedDetails"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/GoodsReceivedDetails.xsd"
        ' With constraints enforced, rows that break the table's constraints throw
        ' ConstraintException when added or merged.
        Me.EnforceConstraints = true
        Me.dtGoodsReceivedDetails = New clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails()
        MyBase.Tables.Add(Me.dtGoodsReceivedDetails)
    End Sub

    ''' <summary>
    ''' Acts only on Remove actions from Tables or Relations; additions do not rebind the cached
    ''' field.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
