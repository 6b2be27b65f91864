Option Strict Off
Option Explicit On

''' <summary>
''' Typed data set over the SpecialsCompany table. It holds one clsRalbetoDtSpecialsCompany named "SpecialsCompany", which the
''' GetDataSet methods of clsRalbetoDbSpecialsCompany fill by that name.
''' </summary>
Friend Class clsRalbetoDsSpecialsCompany
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached SpecialsCompany table for the property; InitVars reloads it by name, and it is
    ''' Nothing when the table is absent.
    ''' </summary>
    Private dtSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

    ''' <summary>
    ''' Schema setup runs between BeginInit and EndInit, and SchemaChanged is attached to tables and
    ''' relations once the table exists.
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
    ''' Gives back the cached field, current only as of the last InitVars.
    ''' </summary>
    <System.ComponentModel.Browsable(false)>  _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property [SpecialsCompany]() As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany
        Get
            Return Me.dtSpecialsCompany
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' The base copies the tables into the clone, then InitVars binds the clone's field to the
    ''' clone's own SpecialsCompany table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsRalbetoDsSpecialsCompany = CType(MyBase.Clone,clsRalbetoDsSpecialsCompany)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' With no SpecialsCompany table present, the field becomes Nothing and the table's InitVars is
    ''' not called.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.dtSpecialsCompany = CType(MyBase.Tables("SpecialsCompany"),clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany)
        If (Not (Me.dtSpecialsCompany) Is Nothing) Then
            Me.dtSpecialsCompany.InitVars
        End If
    End Sub

    ''' <summary>
    ''' Sets the XML name and namespace, makes constraint violations throw, and adds the single
    ''' typed table that InitVars finds by name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "SpecialsCompany"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SpecialsCompany.xsd"
        Me.EnforceConstraints = true
        Me.dtSpecialsCompany = New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany()
        MyBase.Tables.Add(Me.dtSpecialsCompany)
    End Sub

    ''' <summary>
    ''' Rebinds the cached table only when a table or relation is removed; additions and other
    ''' actions are ignored.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

End Class
