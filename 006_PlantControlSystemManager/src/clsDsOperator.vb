Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the Operator table. It holds one clsDtOperator named "Operator", which the
''' GetDataSet and GetRecord methods of clsDbOperator fill by that name.
''' </summary>
Friend Class clsDsOperator
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed table, refreshed by InitVars after a clone or removal, and Nothing when the
    ''' "Operator" table is absent.
    ''' </summary>
    Private dtOperator As clsDbOperator.clsDtOperator

    ''' <summary>
    ''' InitClass runs between BeginInit and EndInit. SchemaChanged is hooked to Tables and
    ''' Relations only after the table has been added.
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
    ''' The brackets let the keyword Operator serve as a property name; it returns the cached field.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [Operator]() As clsDbOperator.clsDtOperator
        Get
            Return Me.dtOperator
        End Get
    End Property

    ''' <summary>
    ''' The base DataSet calls this to rebuild the schema; it repeats InitClass but does not hook
    ''' SchemaChanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' InitVars rebinds the clone's cached field and column fields to the table the base copied
    ''' into it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsOperator = CType(MyBase.Clone,clsDsOperator)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' Lookup by the name "Operator"; if it is missing the field becomes Nothing and column binding
    ''' is skipped.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtOperator = CType(MyBase.Tables("Operator"),clsDbOperator.clsDtOperator)
        If (Not (Me.dtOperator) Is Nothing) Then
            Me.dtOperator.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "Operator"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Operator.xsd"
        ' Rows that break the table's constraints throw ConstraintException when added or merged,
        ' because enforcement is on.
        Me.EnforceConstraints = true
        Me.dtOperator = New clsDbOperator.clsDtOperator()
        MyBase.Tables.Add(Me.dtOperator)
    End Sub

    ''' <summary>
    ''' Only removals from Tables or Relations trigger a refresh of the cached field.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
