Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the Transaction table. It holds one clsDtTransaction named "Transaction", which the
''' GetDataSet methods of clsDbTransaction fill by that name.
''' </summary>
Friend Class clsDsTransaction
    Inherits System.Data.DataSet

    Private dtTransaction As clsDbTransaction.clsDtTransaction

    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        ' Hooking Tables lets a removal of the Transaction table reset the field through
        ' SchemaChanged; the same handler on Relations reacts to relation removals.
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub

    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [Transaction]() As clsDbTransaction.clsDtTransaction
        Get
            ' Returns the cached field rather than searching Tables, so it is Nothing once the
            ' table has been removed and SchemaChanged has run.
            Return Me.dtTransaction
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
        ' MyBase.Clone builds a new instance of this class with the schema but no rows; the cast
        ' relies on that.
        Dim cln As clsDsTransaction = CType(MyBase.Clone,clsDsTransaction)
        ' InitVars ties the copy's field to the table found by name in the copy's own Tables
        ' collection, which the copy's Transaction property then returns.
        cln.InitVars
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtTransaction = CType(MyBase.Tables("Transaction"),clsDbTransaction.clsDtTransaction)
        If (Not (Me.dtTransaction) Is Nothing) Then
            Me.dtTransaction.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        ' DataSetName names the root element when the set is written as XML.
        Me.DataSetName = "Transaction"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Transaction.xsd"
        Me.EnforceConstraints = true
        Me.dtTransaction = New clsDbTransaction.clsDtTransaction()
        MyBase.Tables.Add(Me.dtTransaction)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only a Remove triggers InitVars; additions leave the field as it is.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
