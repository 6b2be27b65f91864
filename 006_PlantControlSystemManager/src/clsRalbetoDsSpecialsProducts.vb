Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the SpecialsProducts table. It holds one clsRalbetoDtSpecialsProducts named "SpecialsProducts", which the
''' GetDataSet methods of clsRalbetoDbSpecialsProducts fill by that name.
''' </summary>
Friend Class clsRalbetoDsSpecialsProducts
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Points at the one table that InitClass adds. InitVars re-reads it by the name
    ''' "SpecialsProducts" after a clone or after a table is removed, so it becomes Nothing if that
    ''' table is gone.
    ''' </summary>
    Private dtSpecialsProducts As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts

    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' BeginInit and EndInit bracket the schema setup, so the table is added and the properties
        ' are set as one initialization.
        Me.BeginInit
        Me.InitClass
        ' One handler serves both the Tables and the Relations collections. It acts only on
        ' removals, where it refreshes the table field through InitVars.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub

    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [SpecialsProducts]() As clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts
        Get
            Return Me.dtSpecialsProducts
        End Get
    End Property

    ''' <summary>
    ''' Builds the same one-table schema as the constructor but does not hook the schema-change
    ''' handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        ' The copy's field is re-read from the copy's own Tables by name, so it refers to the
        ' copy's table and not to this data set's table.
        Dim cln As clsRalbetoDsSpecialsProducts = CType(MyBase.Clone,clsRalbetoDsSpecialsProducts)
        cln.InitVars
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtSpecialsProducts = CType(MyBase.Tables("SpecialsProducts"),clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts)
        ' If no table has that name, the field stays Nothing and the table's own InitVars is
        ' skipped.
        If (Not (Me.dtSpecialsProducts) Is Nothing) Then
            Me.dtSpecialsProducts.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "SpecialsProducts"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SpecialsProducts.xsd"
        ' With constraints enforced, a row that breaks a table constraint throws when it is added
        ' or loaded instead of being accepted.
        Me.EnforceConstraints = true
        Me.dtSpecialsProducts = New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts()
        MyBase.Tables.Add(Me.dtSpecialsProducts)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
