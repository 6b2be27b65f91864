Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the Specie table. It holds one clsRalbetoDtSpecie named "Specie", which the
''' GetDataSet methods of clsRalbetoDbSpecie fill by that name.
''' </summary>
Friend Class clsRalbetoDsSpecie
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Refers to the table that InitClass creates. InitVars looks it up again by the name "Specie"
    ''' after a clone or a removal, and leaves it Nothing when no table has that name.
    ''' </summary>
    Private dtSpecie As clsRalbetoDbSpecie.clsRalbetoDtSpecie

    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' The schema is set up between BeginInit and EndInit so it is initialized as one step.
        Me.BeginInit
        Me.InitClass
        ' The same handler is attached to both collections. It re-reads the field only when
        ' something is removed.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub

    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [Specie]() As clsRalbetoDbSpecie.clsRalbetoDtSpecie
        Get
            Return Me.dtSpecie
        End Get
    End Property

    ''' <summary>
    ''' Repeats the constructor's schema setup, with no schema-change handler attached.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        ' InitVars runs on the copy so that its field names the copy's own "Specie" table rather
        ' than this one.
        Dim cln As clsRalbetoDsSpecie = CType(MyBase.Clone,clsRalbetoDsSpecie)
        cln.InitVars
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtSpecie = CType(MyBase.Tables("Specie"),clsRalbetoDbSpecie.clsRalbetoDtSpecie)
        ' The table's InitVars runs only when the lookup found the table.
        If (Not (Me.dtSpecie) Is Nothing) Then
            Me.dtSpecie.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "Specie"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Specie.xsd"
        ' With constraints enforced, rows that break a constraint raise an exception when they are
        ' added or loaded.
        Me.EnforceConstraints = true
        Me.dtSpecie = New clsRalbetoDbSpecie.clsRalbetoDtSpecie()
        MyBase.Tables.Add(Me.dtSpecie)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
