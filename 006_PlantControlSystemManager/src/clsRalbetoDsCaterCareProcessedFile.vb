Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the CaterCareProcessedFile table. It holds one clsRalbetoDtCaterCareProcessedFile named "CaterCareProcessedFile", which the
''' GetDataSet methods of clsRalbetoDbCaterCareProcessedFile fill by that name.
''' </summary>
Friend Class clsRalbetoDsCaterCareProcessedFile
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed table, re-read by name in InitVars; it becomes Nothing if that table is removed
    ''' from the set.
    ''' </summary>
    Private dtCaterCareProcessedFile As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile

    ''' <summary>
    ''' Builds the schema between BeginInit and EndInit, and only then hooks SchemaChanged to table
    ''' and relation changes, after InitClass has already added the table.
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
    ''' Returns the cached field, so it reflects the Tables collection only as of the last InitVars.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [CaterCareProcessedFile]() As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
        Get
            Return Me.dtCaterCareProcessedFile
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The base copies schema and tables into a new instance, and InitVars then points the clone's
    ''' field at the clone's own table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsRalbetoDsCaterCareProcessedFile = CType(MyBase.Clone,clsRalbetoDsCaterCareProcessedFile)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' If no table named CaterCareProcessedFile exists, the field becomes Nothing and the table's
    ''' InitVars call is skipped.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtCaterCareProcessedFile = CType(MyBase.Tables("CaterCareProcessedFile"),clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile)
        If (Not (Me.dtCaterCareProcessedFile) Is Nothing) Then
            Me.dtCaterCareProcessedFile.InitVars
        End If
    End Sub

    ''' <summary>
    ''' Sets the name and namespace used for XML, turns on constraint checks so rows that break them
    ''' throw, and adds the single typed table that InitVars looks up by name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "CaterCareProcessedFile"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CaterCareProcessedFile.xsd"
        Me.EnforceConstraints = true
        Me.dtCaterCareProcessedFile = New clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile()
        MyBase.Tables.Add(Me.dtCaterCareProcessedFile)
    End Sub

    ''' <summary>
    ''' Only removals matter, since they can drop the cached table, so the reference is refreshed
    ''' then and adds are ignored.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
