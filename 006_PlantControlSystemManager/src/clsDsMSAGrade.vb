Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the MSAGrade table. It holds one clsDtMSAGrade named "MSAGrade", which the
''' GetDataSet methods of clsDbMSAGrade fill by that name.
''' </summary>
Friend Class clsDsMSAGrade
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed table cache, set by InitClass and refreshed by InitVars; it becomes Nothing if the
    ''' "MSAGrade" table is removed.
    ''' </summary>
    Private dtMSAGrade As clsDbMSAGrade.clsDtMSAGrade

    ''' <summary>
    ''' The schema is built between BeginInit and EndInit, and only afterwards are Tables and
    ''' Relations hooked to SchemaChanged.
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
    ''' Returns the cached field directly, without looking the table up again.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [MSAGrade]() As clsDbMSAGrade.clsDtMSAGrade
        Get
            Return Me.dtMSAGrade
        End Get
    End Property

    ''' <summary>
    ''' Used by the base DataSet to rebuild the schema; it runs the same InitClass as the
    ''' constructor but leaves out the SchemaChanged hookup.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The base rebuilds the tables in the clone, so InitVars must bind the clone's field and
    ''' column fields to its own table before it is returned.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsMSAGrade = CType(MyBase.Clone,clsDsMSAGrade)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' The lookup is by the name "MSAGrade". On a miss the field becomes Nothing and the table's
    ''' column binding is skipped.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtMSAGrade = CType(MyBase.Tables("MSAGrade"),clsDbMSAGrade.clsDtMSAGrade)
        If (Not (Me.dtMSAGrade) Is Nothing) Then
            Me.dtMSAGrade.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "MSAGrade"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/MSAGrade.xsd"
        ' With constraints enforced, any added or merged row that breaks a table constraint throws
        ' ConstraintException.
        Me.EnforceConstraints = true
        Me.dtMSAGrade = New clsDbMSAGrade.clsDtMSAGrade()
        MyBase.Tables.Add(Me.dtMSAGrade)
    End Sub

    ''' <summary>
    ''' Only removals from Tables or Relations refresh the cached field.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
