Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the SystemIssues table. It holds one clsDtSystemIssues named "SystemIssues", which the
''' GetDataSet methods of clsDbSystemIssues fill by that name.
''' </summary>
Friend Class clsDsSystemIssues
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Set by InitClass when the set is built and reset by InitVars after a clone or a removal; the
    ''' SystemIssues property returns it as is.
    ''' </summary>
    Private dtSystemIssues As clsDbSystemIssues.clsDtSystemIssues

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

    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [SystemIssues]() As clsDbSystemIssues.clsDtSystemIssues
        Get
            Return Me.dtSystemIssues
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the table through InitClass inside BeginInit and EndInit. Unlike New, it
        ' attaches no SchemaChanged handler, so later removals do not reset the field.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsSystemIssues = CType(MyBase.Clone,clsDsSystemIssues)
        cln.InitVars
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtSystemIssues = CType(MyBase.Tables("SystemIssues"),clsDbSystemIssues.clsDtSystemIssues)
        ' Tables("SystemIssues") gives Nothing when no table has that name, and the table's
        ' InitVars is then skipped. A table of that name but another type makes the CType throw.
        If (Not (Me.dtSystemIssues) Is Nothing) Then
            Me.dtSystemIssues.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "SystemIssues"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SystemIssues.xsd"
        ' Any constraints the table defines are checked as rows are changed or loaded, and a
        ' violating row throws.
        Me.EnforceConstraints = true
        Me.dtSystemIssues = New clsDbSystemIssues.clsDtSystemIssues()
        MyBase.Tables.Add(Me.dtSystemIssues)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals act. Because the handler also serves Relations, removing a relation reruns
        ' the lookup too, which leaves the field as it was while the table is still present.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
