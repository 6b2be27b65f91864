Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the Vouchers table. It holds one clsDtVouchers named "Vouchers", which the
''' GetDataSet and GetRecord methods of clsDbVouchers fill by that name.
''' </summary>
Friend Class clsDsVouchers
    Inherits System.Data.DataSet

    ''' <summary>
    ''' The table the Vouchers property hands out; it is assigned in InitClass and re-read by name
    ''' in InitVars.
    ''' </summary>
    Private dtVouchers As clsDbVouchers.clsDtVouchers

    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' InitClass runs between BeginInit and EndInit, so the table is added while the set is in
        ' its initializing state.
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub

    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Vouchers() As clsDbVouchers.clsDtVouchers
        Get
            Return Me.dtVouchers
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
        ' The cast holds because the base Clone creates an instance of this same class; the copy
        ' has the schema but no rows.
        Dim cln As clsDsVouchers = CType(MyBase.Clone,clsDsVouchers)
        cln.InitVars
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        ' The lookup is by the name Vouchers. If no table has that name, the field becomes Nothing
        ' and the If below skips the call on the table.
        Me.dtVouchers = CType(MyBase.Tables("Vouchers"),clsDbVouchers.clsDtVouchers)
        If (Not (Me.dtVouchers) Is Nothing) Then
            Me.dtVouchers.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "Vouchers"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Vouchers.xsd"
        Me.EnforceConstraints = true
        ' A new table is created and added on each InitClass run, whether that run comes from New
        ' or from InitializeDerivedDataSet.
        Me.dtVouchers = New clsDbVouchers.clsDtVouchers()
        MyBase.Tables.Add(Me.dtVouchers)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Removing any table or relation reruns InitVars; other actions do nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
