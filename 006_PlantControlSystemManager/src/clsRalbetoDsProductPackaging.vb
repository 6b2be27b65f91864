Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the ProductPackaging table. It holds one clsRalbetoDtProductPackaging named "ProductPackaging", which the
''' GetDataSet methods of clsRalbetoDbProductPackaging fill by that name.
''' </summary>
Friend Class clsRalbetoDsProductPackaging
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed ProductPackaging table held for the property; InitVars re-reads it by name, giving
    ''' Nothing when it has been removed.
    ''' </summary>
    Private dtProductPackaging As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging

    ''' <summary>
    ''' BeginInit/EndInit wrap the schema build; the removal handler goes on tables and relations
    ''' after the table is added.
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
    ''' Returns the cached field, so it is only as current as the last InitVars call.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [ProductPackaging]() As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
        Get
            Return Me.dtProductPackaging
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' Because the base clone copies the tables into a new instance, InitVars rebinds the clone's
    ''' field to the clone's own table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsRalbetoDsProductPackaging = CType(MyBase.Clone,clsRalbetoDsProductPackaging)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' If the ProductPackaging table is missing, the field is Nothing and the nested InitVars call
    ''' is skipped.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtProductPackaging = CType(MyBase.Tables("ProductPackaging"),clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging)
        If (Not (Me.dtProductPackaging) Is Nothing) Then
            Me.dtProductPackaging.InitVars
        End If
    End Sub

    ''' <summary>
    ''' Fixes the XML name and namespace, enforces constraints so invalid rows throw, and adds the
    ''' one typed table under the name InitVars looks up.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "ProductPackaging"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductPackaging.xsd"
        Me.EnforceConstraints = true
        Me.dtProductPackaging = New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging()
        MyBase.Tables.Add(Me.dtProductPackaging)
    End Sub

    ''' <summary>
    ''' A removed table or relation may take the cached table with it, so the reference is
    ''' refreshed; other changes are ignored.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
