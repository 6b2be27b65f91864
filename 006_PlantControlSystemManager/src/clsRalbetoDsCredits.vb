Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the Credits table. It holds one clsRalbetoDtCredits named "Credits", which the
''' GetDataSet methods of clsRalbetoDbCredits fill by that name.
''' </summary>
Friend Class clsRalbetoDsCredits
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed Credits table held for the property; InitVars refreshes it, and it is Nothing while no
    ''' table named Credits is in the set.
    ''' </summary>
    Private dtCredits As clsRalbetoDbCredits.clsRalbetoDtCredits

    ''' <summary>
    ''' Schema setup runs inside BeginInit/EndInit, and the removal handler is attached only once
    ''' the table exists.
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
    ''' Gives the cached field, not a fresh lookup by name.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [Credits]() As clsRalbetoDbCredits.clsRalbetoDtCredits
        Get
            Return Me.dtCredits
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The clone's field must be rebound to the clone's own Credits table, which InitVars does by
    ''' name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsRalbetoDsCredits = CType(MyBase.Clone,clsRalbetoDsCredits)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' A missing Credits table leaves the field Nothing and skips the nested InitVars.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtCredits = CType(MyBase.Tables("Credits"),clsRalbetoDbCredits.clsRalbetoDtCredits)
        If (Not (Me.dtCredits) Is Nothing) Then
            Me.dtCredits.InitVars
        End If
    End Sub

    ''' <summary>
    ''' Sets XML name and namespace, enforces constraints, and adds the one typed table under the
    ''' name InitVars expects.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "Credits"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Credits.xsd"
        Me.EnforceConstraints = true
        Me.dtCredits = New clsRalbetoDbCredits.clsRalbetoDtCredits()
        MyBase.Tables.Add(Me.dtCredits)
    End Sub

    ''' <summary>
    ''' Rebinds the cached table whenever a table or relation is removed; any other change is
    ''' ignored.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
