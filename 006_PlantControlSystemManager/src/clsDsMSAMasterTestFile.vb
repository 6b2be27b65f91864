Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the MSAMasterTestFile table. It holds one clsDtMSAMasterTestFile named "MSAMasterTestFile", which the
''' GetDataSet methods of clsDbMSAMasterTestFile fill by that name.
''' </summary>
Friend Class clsDsMSAMasterTestFile
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed table; InitVars resets it after cloning or a removal, so it can be Nothing when
    ''' "MSAMasterTestFile" is absent.
    ''' </summary>
    Private dtMSAMasterTestFile As clsDbMSAMasterTestFile.clsDtMSAMasterTestFile

    ''' <summary>
    ''' BeginInit and EndInit wrap InitClass. SchemaChanged is then attached to both Tables and
    ''' Relations, after the table has been added.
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
    ''' Returns the cached field; a table added to Tables later is not seen here until InitVars
    ''' runs.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [MSAMasterTestFile]() As clsDbMSAMasterTestFile.clsDtMSAMasterTestFile
        Get
            Return Me.dtMSAMasterTestFile
        End Get
    End Property

    ''' <summary>
    ''' Override the base DataSet calls to rebuild the schema; it repeats InitClass and attaches no
    ''' handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The base copies the tables into a fresh instance, and InitVars then binds the clone's cached
    ''' field and column fields to that copy.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsMSAMasterTestFile = CType(MyBase.Clone,clsDsMSAMasterTestFile)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' Finds the table by the name "MSAMasterTestFile"; on a miss the field becomes Nothing and the
    ''' table's InitVars is not called.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtMSAMasterTestFile = CType(MyBase.Tables("MSAMasterTestFile"),clsDbMSAMasterTestFile.clsDtMSAMasterTestFile)
        If (Not (Me.dtMSAMasterTestFile) Is Nothing) Then
            Me.dtMSAMasterTestFile.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "MSAMasterTestFile"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/MSAMasterTestFile.xsd"
        ' Enforcing constraints makes adding or merging rows that violate the table's constraints
        ' throw ConstraintException.
        Me.EnforceConstraints = true
        Me.dtMSAMasterTestFile = New clsDbMSAMasterTestFile.clsDtMSAMasterTestFile()
        MyBase.Tables.Add(Me.dtMSAMasterTestFile)
    End Sub

    ''' <summary>
    ''' Only a Remove action triggers InitVars, so after a removal the cached field matches what is
    ''' left in Tables.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
